<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.CompareBTN = New System.Windows.Forms.Button()
        Me.RenameBTN = New System.Windows.Forms.Button()
        Me.SearchBTN = New System.Windows.Forms.Button()
        Me.InstallBTN = New System.Windows.Forms.Button()
        Me.BackupBTN = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssociateAPKFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntegrateIntoExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FavoriteFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DragDropToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PortableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MobileVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZENMEVELSoftwareTranslatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VarNames = New System.Windows.Forms.ListBox()
        Me.LocalLanguage = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CompareBTN
        '
        Me.CompareBTN.Location = New System.Drawing.Point(12, 57)
        Me.CompareBTN.Name = "CompareBTN"
        Me.CompareBTN.Size = New System.Drawing.Size(146, 36)
        Me.CompareBTN.TabIndex = 1
        Me.CompareBTN.TabStop = False
        Me.CompareBTN.Text = "&Compare"
        Me.CompareBTN.UseVisualStyleBackColor = True
        '
        'RenameBTN
        '
        Me.RenameBTN.Enabled = False
        Me.RenameBTN.Location = New System.Drawing.Point(12, 15)
        Me.RenameBTN.Name = "RenameBTN"
        Me.RenameBTN.Size = New System.Drawing.Size(146, 36)
        Me.RenameBTN.TabIndex = 0
        Me.RenameBTN.TabStop = False
        Me.RenameBTN.Text = "&Rename"
        Me.RenameBTN.UseVisualStyleBackColor = True
        '
        'SearchBTN
        '
        Me.SearchBTN.Location = New System.Drawing.Point(12, 99)
        Me.SearchBTN.Name = "SearchBTN"
        Me.SearchBTN.Size = New System.Drawing.Size(146, 36)
        Me.SearchBTN.TabIndex = 2
        Me.SearchBTN.TabStop = False
        Me.SearchBTN.Text = "&Search"
        Me.SearchBTN.UseVisualStyleBackColor = True
        '
        'InstallBTN
        '
        Me.InstallBTN.Enabled = False
        Me.InstallBTN.Location = New System.Drawing.Point(12, 141)
        Me.InstallBTN.Name = "InstallBTN"
        Me.InstallBTN.Size = New System.Drawing.Size(146, 36)
        Me.InstallBTN.TabIndex = 3
        Me.InstallBTN.TabStop = False
        Me.InstallBTN.Text = "&Install | Uninstall"
        Me.InstallBTN.UseVisualStyleBackColor = True
        '
        'BackupBTN
        '
        Me.BackupBTN.Enabled = False
        Me.BackupBTN.Location = New System.Drawing.Point(12, 183)
        Me.BackupBTN.Name = "BackupBTN"
        Me.BackupBTN.Size = New System.Drawing.Size(146, 36)
        Me.BackupBTN.TabIndex = 4
        Me.BackupBTN.TabStop = False
        Me.BackupBTN.Text = "&Backup | Restore"
        Me.BackupBTN.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoreToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 232)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(170, 24)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MoreToolStripMenuItem
        '
        Me.MoreToolStripMenuItem.AutoSize = False
        Me.MoreToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AssociateAPKFilesToolStripMenuItem, Me.IntegrateIntoExplorerToolStripMenuItem, Me.ToolStripMenuItem1, Me.MobileVersionToolStripMenuItem, Me.CheckForUpdateToolStripMenuItem, Me.ChangeLogToolStripMenuItem, Me.ZENMEVELSoftwareTranslatorToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MoreToolStripMenuItem.Name = "MoreToolStripMenuItem"
        Me.MoreToolStripMenuItem.Padding = New System.Windows.Forms.Padding(0)
        Me.MoreToolStripMenuItem.Size = New System.Drawing.Size(158, 20)
        Me.MoreToolStripMenuItem.Text = "&More"
        '
        'AssociateAPKFilesToolStripMenuItem
        '
        Me.AssociateAPKFilesToolStripMenuItem.Name = "AssociateAPKFilesToolStripMenuItem"
        Me.AssociateAPKFilesToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AssociateAPKFilesToolStripMenuItem.Text = "Associate APK files"
        '
        'IntegrateIntoExplorerToolStripMenuItem
        '
        Me.IntegrateIntoExplorerToolStripMenuItem.Name = "IntegrateIntoExplorerToolStripMenuItem"
        Me.IntegrateIntoExplorerToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.IntegrateIntoExplorerToolStripMenuItem.Text = "Integrate into Explorer"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FavoriteFoldersToolStripMenuItem, Me.LanguageToolStripMenuItem, Me.DragDropToolStripMenuItem, Me.BackupToolStripMenuItem, Me.PortableToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.ToolStripMenuItem1.Text = "Settings"
        '
        'FavoriteFoldersToolStripMenuItem
        '
        Me.FavoriteFoldersToolStripMenuItem.Name = "FavoriteFoldersToolStripMenuItem"
        Me.FavoriteFoldersToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.FavoriteFoldersToolStripMenuItem.Text = "Favorite Folders"
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.PersianToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.LanguageToolStripMenuItem.Text = "Language"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.EnglishToolStripMenuItem.Tag = "English"
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'PersianToolStripMenuItem
        '
        Me.PersianToolStripMenuItem.Name = "PersianToolStripMenuItem"
        Me.PersianToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.PersianToolStripMenuItem.Tag = "Persian"
        Me.PersianToolStripMenuItem.Text = "Persian"
        '
        'DragDropToolStripMenuItem
        '
        Me.DragDropToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstallToolStripMenuItem, Me.RenameToolStripMenuItem, Me.NoneToolStripMenuItem})
        Me.DragDropToolStripMenuItem.Name = "DragDropToolStripMenuItem"
        Me.DragDropToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.DragDropToolStripMenuItem.Text = "Drag | Drop"
        '
        'InstallToolStripMenuItem
        '
        Me.InstallToolStripMenuItem.CheckOnClick = True
        Me.InstallToolStripMenuItem.Name = "InstallToolStripMenuItem"
        Me.InstallToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.InstallToolStripMenuItem.Text = "Install"
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.CheckOnClick = True
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'NoneToolStripMenuItem
        '
        Me.NoneToolStripMenuItem.CheckOnClick = True
        Me.NoneToolStripMenuItem.Name = "NoneToolStripMenuItem"
        Me.NoneToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.NoneToolStripMenuItem.Text = "None"
        '
        'BackupToolStripMenuItem
        '
        Me.BackupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem, Me.ImportToolStripMenuItem, Me.ResetToolStripMenuItem})
        Me.BackupToolStripMenuItem.Name = "BackupToolStripMenuItem"
        Me.BackupToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.BackupToolStripMenuItem.Text = "Backup"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'PortableToolStripMenuItem
        '
        Me.PortableToolStripMenuItem.CheckOnClick = True
        Me.PortableToolStripMenuItem.Name = "PortableToolStripMenuItem"
        Me.PortableToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.PortableToolStripMenuItem.Text = "Portable"
        '
        'MobileVersionToolStripMenuItem
        '
        Me.MobileVersionToolStripMenuItem.Name = "MobileVersionToolStripMenuItem"
        Me.MobileVersionToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MobileVersionToolStripMenuItem.Text = "Mobile Version"
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.CheckForUpdateToolStripMenuItem.Text = "Check for update"
        '
        'ChangeLogToolStripMenuItem
        '
        Me.ChangeLogToolStripMenuItem.Name = "ChangeLogToolStripMenuItem"
        Me.ChangeLogToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ChangeLogToolStripMenuItem.Text = "Change Log"
        '
        'ZENMEVELSoftwareTranslatorToolStripMenuItem
        '
        Me.ZENMEVELSoftwareTranslatorToolStripMenuItem.Name = "ZENMEVELSoftwareTranslatorToolStripMenuItem"
        Me.ZENMEVELSoftwareTranslatorToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ZENMEVELSoftwareTranslatorToolStripMenuItem.Text = "ZENMEVEL Software Translator"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'VarNames
        '
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"MonitoringVar", "RunAsVar", "RestartVar", "RenameExVal", "RenameAExVal", "InstallExVar", "InstallAExVar", "CompareExVar", "CheckInternet", "UpdateFailed", "IsUpToDate", "OpenFailed"})
        Me.VarNames.Location = New System.Drawing.Point(110, 92)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(56, 69)
        Me.VarNames.TabIndex = 24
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
        Me.LocalLanguage.Location = New System.Drawing.Point(-31, 92)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(70, 83)
        Me.LocalLanguage.TabIndex = 23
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
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(170, 256)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.BackupBTN)
        Me.Controls.Add(Me.InstallBTN)
        Me.Controls.Add(Me.SearchBTN)
        Me.Controls.Add(Me.RenameBTN)
        Me.Controls.Add(Me.CompareBTN)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZENMEVEL"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CompareBTN As System.Windows.Forms.Button
    Friend WithEvents RenameBTN As System.Windows.Forms.Button
    Friend WithEvents SearchBTN As System.Windows.Forms.Button
    Friend WithEvents InstallBTN As System.Windows.Forms.Button
    Friend WithEvents BackupBTN As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssociateAPKFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntegrateIntoExplorerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PersianToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VarNames As System.Windows.Forms.ListBox
    Friend WithEvents LocalLanguage As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MobileVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FavoriteFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DragDropToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZENMEVELSoftwareTranslatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
