<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectBackupRestoreForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectBackupRestoreForm))
        Me.appTBN = New System.Windows.Forms.Button()
        Me.dataBTN = New System.Windows.Forms.Button()
        Me.appDataBTN = New System.Windows.Forms.Button()
        Me.doForAllCheck = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'appTBN
        '
        Me.appTBN.Location = New System.Drawing.Point(12, 12)
        Me.appTBN.Name = "appTBN"
        Me.appTBN.Size = New System.Drawing.Size(195, 23)
        Me.appTBN.TabIndex = 0
        Me.appTBN.Text = "APP"
        Me.appTBN.UseVisualStyleBackColor = True
        '
        'dataBTN
        '
        Me.dataBTN.Location = New System.Drawing.Point(12, 41)
        Me.dataBTN.Name = "dataBTN"
        Me.dataBTN.Size = New System.Drawing.Size(195, 23)
        Me.dataBTN.TabIndex = 1
        Me.dataBTN.Text = "DATA"
        Me.dataBTN.UseVisualStyleBackColor = True
        '
        'appDataBTN
        '
        Me.appDataBTN.Location = New System.Drawing.Point(12, 70)
        Me.appDataBTN.Name = "appDataBTN"
        Me.appDataBTN.Size = New System.Drawing.Size(195, 23)
        Me.appDataBTN.TabIndex = 2
        Me.appDataBTN.Text = "APP + DATA"
        Me.appDataBTN.UseVisualStyleBackColor = True
        '
        'doForAllCheck
        '
        Me.doForAllCheck.CheckAlign = System.Drawing.ContentAlignment.TopCenter
        Me.doForAllCheck.Location = New System.Drawing.Point(12, 103)
        Me.doForAllCheck.Name = "doForAllCheck"
        Me.doForAllCheck.Size = New System.Drawing.Size(195, 39)
        Me.doForAllCheck.TabIndex = 3
        Me.doForAllCheck.Tag = "-1"
        Me.doForAllCheck.Text = "Do this for all"
        Me.doForAllCheck.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.doForAllCheck.UseVisualStyleBackColor = True
        '
        'SelectBackupRestoreForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(219, 150)
        Me.Controls.Add(Me.doForAllCheck)
        Me.Controls.Add(Me.appDataBTN)
        Me.Controls.Add(Me.dataBTN)
        Me.Controls.Add(Me.appTBN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectBackupRestoreForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup | Restore"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents appTBN As System.Windows.Forms.Button
    Friend WithEvents dataBTN As System.Windows.Forms.Button
    Friend WithEvents appDataBTN As System.Windows.Forms.Button
    Friend WithEvents doForAllCheck As System.Windows.Forms.CheckBox
End Class
