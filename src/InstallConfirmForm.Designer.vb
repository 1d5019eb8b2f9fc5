<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallConfirmForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InstallConfirmForm))
        Me.InstallBTN = New System.Windows.Forms.Button()
        Me.CancelBTN = New System.Windows.Forms.Button()
        Me.Permissions = New System.Windows.Forms.TextBox()
        Me.NameLBL = New System.Windows.Forms.Label()
        Me.VersionLBL = New System.Windows.Forms.Label()
        Me.PackageLBL = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'InstallBTN
        '
        Me.InstallBTN.Location = New System.Drawing.Point(12, 336)
        Me.InstallBTN.Name = "InstallBTN"
        Me.InstallBTN.Size = New System.Drawing.Size(300, 23)
        Me.InstallBTN.TabIndex = 4
        Me.InstallBTN.TabStop = False
        Me.InstallBTN.Text = "Confirm"
        Me.InstallBTN.UseVisualStyleBackColor = True
        '
        'CancelBTN
        '
        Me.CancelBTN.Location = New System.Drawing.Point(12, 365)
        Me.CancelBTN.Name = "CancelBTN"
        Me.CancelBTN.Size = New System.Drawing.Size(300, 23)
        Me.CancelBTN.TabIndex = 5
        Me.CancelBTN.TabStop = False
        Me.CancelBTN.Text = "Cancel"
        Me.CancelBTN.UseVisualStyleBackColor = True
        '
        'Permissions
        '
        Me.Permissions.Location = New System.Drawing.Point(12, 97)
        Me.Permissions.Multiline = True
        Me.Permissions.Name = "Permissions"
        Me.Permissions.ReadOnly = True
        Me.Permissions.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Permissions.Size = New System.Drawing.Size(300, 202)
        Me.Permissions.TabIndex = 6
        '
        'NameLBL
        '
        Me.NameLBL.Location = New System.Drawing.Point(12, 14)
        Me.NameLBL.Name = "NameLBL"
        Me.NameLBL.Size = New System.Drawing.Size(298, 23)
        Me.NameLBL.TabIndex = 7
        Me.NameLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionLBL
        '
        Me.VersionLBL.Location = New System.Drawing.Point(12, 39)
        Me.VersionLBL.Name = "VersionLBL"
        Me.VersionLBL.Size = New System.Drawing.Size(298, 23)
        Me.VersionLBL.TabIndex = 8
        Me.VersionLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PackageLBL
        '
        Me.PackageLBL.Location = New System.Drawing.Point(12, 65)
        Me.PackageLBL.Name = "PackageLBL"
        Me.PackageLBL.Size = New System.Drawing.Size(298, 23)
        Me.PackageLBL.TabIndex = 9
        Me.PackageLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(110, 311)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(104, 17)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Add to WhiteList"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'InstallConfirmForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 398)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.PackageLBL)
        Me.Controls.Add(Me.VersionLBL)
        Me.Controls.Add(Me.NameLBL)
        Me.Controls.Add(Me.Permissions)
        Me.Controls.Add(Me.InstallBTN)
        Me.Controls.Add(Me.CancelBTN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InstallConfirmForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InstallConfirmForm"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InstallBTN As System.Windows.Forms.Button
    Friend WithEvents CancelBTN As System.Windows.Forms.Button
    Friend WithEvents Permissions As System.Windows.Forms.TextBox
    Friend WithEvents NameLBL As System.Windows.Forms.Label
    Friend WithEvents VersionLBL As System.Windows.Forms.Label
    Friend WithEvents PackageLBL As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
