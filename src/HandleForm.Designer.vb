<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HandleForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HandleForm))
        Me.LabelName = New System.Windows.Forms.Label()
        Me.InstallBTN = New System.Windows.Forms.Button()
        Me.RenameBTN = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.NameLBL = New System.Windows.Forms.Label()
        Me.VersionLBL = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.PackageLBL = New System.Windows.Forms.Label()
        Me.PackageLabel = New System.Windows.Forms.Label()
        Me.PremissionsBox = New System.Windows.Forms.TextBox()
        Me.AddInstallBTN = New System.Windows.Forms.Button()
        Me.AddRenameBTN = New System.Windows.Forms.Button()
        Me.BackpBTN = New System.Windows.Forms.Button()
        Me.compareBTN = New System.Windows.Forms.Button()
        Me.StatusLBL = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.NotInstalled = New System.Windows.Forms.Label()
        Me.IsInstalled = New System.Windows.Forms.Label()
        Me.DeviceNotConnected = New System.Windows.Forms.Label()
        Me.versionWorker = New System.ComponentModel.BackgroundWorker()
        Me.checkingVersion = New System.Windows.Forms.Label()
        Me.AutoConnect = New System.ComponentModel.BackgroundWorker()
        Me.Unknown = New System.Windows.Forms.Label()
        Me.LaunchBTN = New System.Windows.Forms.Button()
        Me.MoreThanOneDevice = New System.Windows.Forms.Label()
        Me.NotLaunchable = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(12, 11)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(232, 15)
        Me.LabelName.TabIndex = 3
        Me.LabelName.Text = "Name :"
        '
        'InstallBTN
        '
        Me.InstallBTN.Location = New System.Drawing.Point(71, 372)
        Me.InstallBTN.Name = "InstallBTN"
        Me.InstallBTN.Size = New System.Drawing.Size(84, 23)
        Me.InstallBTN.TabIndex = 1
        Me.InstallBTN.TabStop = False
        Me.InstallBTN.Text = "&Install"
        Me.InstallBTN.UseVisualStyleBackColor = True
        '
        'RenameBTN
        '
        Me.RenameBTN.Location = New System.Drawing.Point(160, 372)
        Me.RenameBTN.Name = "RenameBTN"
        Me.RenameBTN.Size = New System.Drawing.Size(84, 23)
        Me.RenameBTN.TabIndex = 2
        Me.RenameBTN.TabStop = False
        Me.RenameBTN.Text = "&Rename"
        Me.RenameBTN.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 430)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(143, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.TabStop = False
        Me.Button3.Text = "&Main"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 158)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(291, 19)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Premissions : "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(256, 29)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'NameLBL
        '
        Me.NameLBL.BackColor = System.Drawing.SystemColors.Control
        Me.NameLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NameLBL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NameLBL.Location = New System.Drawing.Point(12, 29)
        Me.NameLBL.Name = "NameLBL"
        Me.NameLBL.Size = New System.Drawing.Size(232, 15)
        Me.NameLBL.TabIndex = 9
        Me.NameLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionLBL
        '
        Me.VersionLBL.BackColor = System.Drawing.SystemColors.Control
        Me.VersionLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VersionLBL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VersionLBL.Location = New System.Drawing.Point(12, 104)
        Me.VersionLBL.Name = "VersionLBL"
        Me.VersionLBL.Size = New System.Drawing.Size(232, 15)
        Me.VersionLBL.TabIndex = 11
        Me.VersionLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionLabel
        '
        Me.VersionLabel.Location = New System.Drawing.Point(12, 86)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(232, 15)
        Me.VersionLabel.TabIndex = 10
        Me.VersionLabel.Text = "Version :"
        '
        'PackageLBL
        '
        Me.PackageLBL.BackColor = System.Drawing.SystemColors.Control
        Me.PackageLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PackageLBL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PackageLBL.Location = New System.Drawing.Point(12, 67)
        Me.PackageLBL.Name = "PackageLBL"
        Me.PackageLBL.Size = New System.Drawing.Size(232, 15)
        Me.PackageLBL.TabIndex = 13
        Me.PackageLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PackageLabel
        '
        Me.PackageLabel.Location = New System.Drawing.Point(12, 49)
        Me.PackageLabel.Name = "PackageLabel"
        Me.PackageLabel.Size = New System.Drawing.Size(232, 15)
        Me.PackageLabel.TabIndex = 12
        Me.PackageLabel.Text = "Package Name :"
        '
        'PremissionsBox
        '
        Me.PremissionsBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PremissionsBox.HideSelection = False
        Me.PremissionsBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PremissionsBox.Location = New System.Drawing.Point(12, 183)
        Me.PremissionsBox.Multiline = True
        Me.PremissionsBox.Name = "PremissionsBox"
        Me.PremissionsBox.ReadOnly = True
        Me.PremissionsBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.PremissionsBox.Size = New System.Drawing.Size(291, 177)
        Me.PremissionsBox.TabIndex = 2
        Me.PremissionsBox.WordWrap = False
        '
        'AddInstallBTN
        '
        Me.AddInstallBTN.Location = New System.Drawing.Point(12, 372)
        Me.AddInstallBTN.Name = "AddInstallBTN"
        Me.AddInstallBTN.Size = New System.Drawing.Size(52, 23)
        Me.AddInstallBTN.TabIndex = 0
        Me.AddInstallBTN.TabStop = False
        Me.AddInstallBTN.Text = "Add"
        Me.AddInstallBTN.UseVisualStyleBackColor = True
        '
        'AddRenameBTN
        '
        Me.AddRenameBTN.Location = New System.Drawing.Point(250, 372)
        Me.AddRenameBTN.Name = "AddRenameBTN"
        Me.AddRenameBTN.Size = New System.Drawing.Size(53, 23)
        Me.AddRenameBTN.TabIndex = 3
        Me.AddRenameBTN.TabStop = False
        Me.AddRenameBTN.Text = "Add"
        Me.AddRenameBTN.UseVisualStyleBackColor = True
        '
        'BackpBTN
        '
        Me.BackpBTN.Location = New System.Drawing.Point(12, 401)
        Me.BackpBTN.Name = "BackpBTN"
        Me.BackpBTN.Size = New System.Drawing.Size(143, 23)
        Me.BackpBTN.TabIndex = 4
        Me.BackpBTN.TabStop = False
        Me.BackpBTN.Text = "&Backup | Restore"
        Me.BackpBTN.UseVisualStyleBackColor = True
        '
        'compareBTN
        '
        Me.compareBTN.Location = New System.Drawing.Point(160, 401)
        Me.compareBTN.Name = "compareBTN"
        Me.compareBTN.Size = New System.Drawing.Size(143, 23)
        Me.compareBTN.TabIndex = 5
        Me.compareBTN.TabStop = False
        Me.compareBTN.Text = "&Compare"
        Me.compareBTN.UseVisualStyleBackColor = True
        '
        'StatusLBL
        '
        Me.StatusLBL.BackColor = System.Drawing.SystemColors.Control
        Me.StatusLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLBL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StatusLBL.Location = New System.Drawing.Point(12, 146)
        Me.StatusLBL.Name = "StatusLBL"
        Me.StatusLBL.Size = New System.Drawing.Size(232, 15)
        Me.StatusLBL.TabIndex = 15
        Me.StatusLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(12, 128)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(232, 15)
        Me.StatusLabel.TabIndex = 14
        Me.StatusLabel.Text = "Status :"
        '
        'NotInstalled
        '
        Me.NotInstalled.AutoSize = True
        Me.NotInstalled.Location = New System.Drawing.Point(99, 217)
        Me.NotInstalled.Name = "NotInstalled"
        Me.NotInstalled.Size = New System.Drawing.Size(65, 13)
        Me.NotInstalled.TabIndex = 26
        Me.NotInstalled.Text = "Not installed"
        Me.NotInstalled.Visible = False
        '
        'IsInstalled
        '
        Me.IsInstalled.AutoSize = True
        Me.IsInstalled.Location = New System.Drawing.Point(99, 236)
        Me.IsInstalled.Name = "IsInstalled"
        Me.IsInstalled.Size = New System.Drawing.Size(46, 13)
        Me.IsInstalled.TabIndex = 27
        Me.IsInstalled.Text = "Installed"
        Me.IsInstalled.Visible = False
        '
        'DeviceNotConnected
        '
        Me.DeviceNotConnected.AutoSize = True
        Me.DeviceNotConnected.Location = New System.Drawing.Point(99, 256)
        Me.DeviceNotConnected.Name = "DeviceNotConnected"
        Me.DeviceNotConnected.Size = New System.Drawing.Size(89, 13)
        Me.DeviceNotConnected.TabIndex = 28
        Me.DeviceNotConnected.Text = "Device not found"
        Me.DeviceNotConnected.Visible = False
        '
        'checkingVersion
        '
        Me.checkingVersion.AutoSize = True
        Me.checkingVersion.Location = New System.Drawing.Point(99, 279)
        Me.checkingVersion.Name = "checkingVersion"
        Me.checkingVersion.Size = New System.Drawing.Size(61, 13)
        Me.checkingVersion.TabIndex = 29
        Me.checkingVersion.Text = "Checking..."
        Me.checkingVersion.Visible = False
        '
        'AutoConnect
        '
        Me.AutoConnect.WorkerSupportsCancellation = True
        '
        'Unknown
        '
        Me.Unknown.AutoSize = True
        Me.Unknown.Location = New System.Drawing.Point(99, 194)
        Me.Unknown.Name = "Unknown"
        Me.Unknown.Size = New System.Drawing.Size(53, 13)
        Me.Unknown.TabIndex = 30
        Me.Unknown.Text = "Unknown"
        Me.Unknown.Visible = False
        '
        'LaunchBTN
        '
        Me.LaunchBTN.Location = New System.Drawing.Point(160, 430)
        Me.LaunchBTN.Name = "LaunchBTN"
        Me.LaunchBTN.Size = New System.Drawing.Size(143, 23)
        Me.LaunchBTN.TabIndex = 6
        Me.LaunchBTN.TabStop = False
        Me.LaunchBTN.Text = "Launch"
        Me.LaunchBTN.UseVisualStyleBackColor = True
        '
        'MoreThanOneDevice
        '
        Me.MoreThanOneDevice.AutoSize = True
        Me.MoreThanOneDevice.Location = New System.Drawing.Point(99, 299)
        Me.MoreThanOneDevice.Name = "MoreThanOneDevice"
        Me.MoreThanOneDevice.Size = New System.Drawing.Size(175, 13)
        Me.MoreThanOneDevice.TabIndex = 29
        Me.MoreThanOneDevice.Text = "More than one device is connected"
        Me.MoreThanOneDevice.Visible = False
        '
        'NotLaunchable
        '
        Me.NotLaunchable.AutoSize = True
        Me.NotLaunchable.Location = New System.Drawing.Point(99, 319)
        Me.NotLaunchable.Name = "NotLaunchable"
        Me.NotLaunchable.Size = New System.Drawing.Size(133, 13)
        Me.NotLaunchable.TabIndex = 29
        Me.NotLaunchable.Text = "Package is not launchable"
        Me.NotLaunchable.Visible = False
        '
        'HandleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(318, 467)
        Me.Controls.Add(Me.Unknown)
        Me.Controls.Add(Me.NotLaunchable)
        Me.Controls.Add(Me.MoreThanOneDevice)
        Me.Controls.Add(Me.checkingVersion)
        Me.Controls.Add(Me.DeviceNotConnected)
        Me.Controls.Add(Me.IsInstalled)
        Me.Controls.Add(Me.NotInstalled)
        Me.Controls.Add(Me.StatusLBL)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.compareBTN)
        Me.Controls.Add(Me.AddRenameBTN)
        Me.Controls.Add(Me.AddInstallBTN)
        Me.Controls.Add(Me.PackageLBL)
        Me.Controls.Add(Me.PackageLabel)
        Me.Controls.Add(Me.VersionLBL)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.NameLBL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BackpBTN)
        Me.Controls.Add(Me.LaunchBTN)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.RenameBTN)
        Me.Controls.Add(Me.InstallBTN)
        Me.Controls.Add(Me.PremissionsBox)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LabelName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "HandleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "APK Organize"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents InstallBTN As System.Windows.Forms.Button
    Friend WithEvents RenameBTN As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents NameLBL As System.Windows.Forms.Label
    Friend WithEvents VersionLBL As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents PackageLBL As System.Windows.Forms.Label
    Friend WithEvents PackageLabel As System.Windows.Forms.Label
    Friend WithEvents AddInstallBTN As System.Windows.Forms.Button
    Friend WithEvents AddRenameBTN As System.Windows.Forms.Button
    Friend WithEvents BackpBTN As System.Windows.Forms.Button
    Friend WithEvents compareBTN As System.Windows.Forms.Button
    Friend WithEvents StatusLBL As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents NotInstalled As System.Windows.Forms.Label
    Friend WithEvents IsInstalled As System.Windows.Forms.Label
    Friend WithEvents DeviceNotConnected As System.Windows.Forms.Label
    Friend WithEvents versionWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents checkingVersion As System.Windows.Forms.Label
    Friend WithEvents PremissionsBox As System.Windows.Forms.TextBox
    Friend WithEvents AutoConnect As System.ComponentModel.BackgroundWorker
    Friend WithEvents Unknown As System.Windows.Forms.Label
    Friend WithEvents LaunchBTN As System.Windows.Forms.Button
    Friend WithEvents MoreThanOneDevice As System.Windows.Forms.Label
    Friend WithEvents NotLaunchable As System.Windows.Forms.Label

End Class
