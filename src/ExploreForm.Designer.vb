<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExploreForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExploreForm))
        Me.FolderList = New System.Windows.Forms.ListBox()
        Me.PathBox = New System.Windows.Forms.TextBox()
        Me.FileList = New System.Windows.Forms.ListBox()
        Me.addBTN = New System.Windows.Forms.Button()
        Me.backBTN = New System.Windows.Forms.Button()
        Me.add1BTN = New System.Windows.Forms.Button()
        Me.MuchDevice = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'FolderList
        '
        Me.FolderList.FormattingEnabled = True
        Me.FolderList.Location = New System.Drawing.Point(11, 38)
        Me.FolderList.Name = "FolderList"
        Me.FolderList.Size = New System.Drawing.Size(261, 303)
        Me.FolderList.Sorted = True
        Me.FolderList.TabIndex = 0
        '
        'PathBox
        '
        Me.PathBox.Location = New System.Drawing.Point(11, 12)
        Me.PathBox.Name = "PathBox"
        Me.PathBox.ReadOnly = True
        Me.PathBox.Size = New System.Drawing.Size(261, 20)
        Me.PathBox.TabIndex = 1
        '
        'FileList
        '
        Me.FileList.FormattingEnabled = True
        Me.FileList.Location = New System.Drawing.Point(278, 38)
        Me.FileList.Name = "FileList"
        Me.FileList.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.FileList.Size = New System.Drawing.Size(261, 303)
        Me.FileList.Sorted = True
        Me.FileList.TabIndex = 1
        '
        'addBTN
        '
        Me.addBTN.Enabled = False
        Me.addBTN.Location = New System.Drawing.Point(278, 9)
        Me.addBTN.Name = "addBTN"
        Me.addBTN.Size = New System.Drawing.Size(83, 23)
        Me.addBTN.TabIndex = 2
        Me.addBTN.TabStop = False
        Me.addBTN.Text = "Add A&ll"
        Me.addBTN.UseVisualStyleBackColor = True
        '
        'backBTN
        '
        Me.backBTN.Location = New System.Drawing.Point(456, 10)
        Me.backBTN.Name = "backBTN"
        Me.backBTN.Size = New System.Drawing.Size(83, 23)
        Me.backBTN.TabIndex = 4
        Me.backBTN.TabStop = False
        Me.backBTN.Text = "&Back"
        Me.backBTN.UseVisualStyleBackColor = True
        '
        'add1BTN
        '
        Me.add1BTN.Enabled = False
        Me.add1BTN.Location = New System.Drawing.Point(367, 9)
        Me.add1BTN.Name = "add1BTN"
        Me.add1BTN.Size = New System.Drawing.Size(83, 23)
        Me.add1BTN.TabIndex = 3
        Me.add1BTN.TabStop = False
        Me.add1BTN.Text = "&Add"
        Me.add1BTN.UseVisualStyleBackColor = True
        '
        'MuchDevice
        '
        Me.MuchDevice.AutoSize = True
        Me.MuchDevice.Location = New System.Drawing.Point(135, 173)
        Me.MuchDevice.Name = "MuchDevice"
        Me.MuchDevice.Size = New System.Drawing.Size(71, 13)
        Me.MuchDevice.TabIndex = 5
        Me.MuchDevice.Text = "Much Device"
        Me.MuchDevice.Visible = False
        '
        'ExploreForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(549, 359)
        Me.Controls.Add(Me.MuchDevice)
        Me.Controls.Add(Me.add1BTN)
        Me.Controls.Add(Me.backBTN)
        Me.Controls.Add(Me.addBTN)
        Me.Controls.Add(Me.FileList)
        Me.Controls.Add(Me.PathBox)
        Me.Controls.Add(Me.FolderList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ExploreForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderList As System.Windows.Forms.ListBox
    Friend WithEvents PathBox As System.Windows.Forms.TextBox
    Friend WithEvents FileList As System.Windows.Forms.ListBox
    Friend WithEvents addBTN As System.Windows.Forms.Button
    Friend WithEvents backBTN As System.Windows.Forms.Button
    Friend WithEvents add1BTN As System.Windows.Forms.Button
    Friend WithEvents MuchDevice As System.Windows.Forms.Label
End Class
