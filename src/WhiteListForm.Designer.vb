<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WhiteListForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WhiteListForm))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.SaveChanges = New System.Windows.Forms.Label()
        Me.ChangesNotSaved = New System.Windows.Forms.Label()
        Me.SaveBTN = New System.Windows.Forms.Button()
        Me.BackBTN = New System.Windows.Forms.Button()
        Me.DeleteBTN = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(260, 212)
        Me.ListBox1.TabIndex = 2
        '
        'SaveChanges
        '
        Me.SaveChanges.AutoSize = True
        Me.SaveChanges.Location = New System.Drawing.Point(44, 146)
        Me.SaveChanges.Name = "SaveChanges"
        Me.SaveChanges.Size = New System.Drawing.Size(177, 13)
        Me.SaveChanges.TabIndex = 14
        Me.SaveChanges.Text = "Do you want to save edited folders?"
        Me.SaveChanges.Visible = False
        '
        'ChangesNotSaved
        '
        Me.ChangesNotSaved.AutoSize = True
        Me.ChangesNotSaved.Location = New System.Drawing.Point(44, 102)
        Me.ChangesNotSaved.Name = "ChangesNotSaved"
        Me.ChangesNotSaved.Size = New System.Drawing.Size(197, 13)
        Me.ChangesNotSaved.TabIndex = 13
        Me.ChangesNotSaved.Text = "Your changes have not been saved yet."
        Me.ChangesNotSaved.Visible = False
        '
        'SaveBTN
        '
        Me.SaveBTN.Location = New System.Drawing.Point(12, 230)
        Me.SaveBTN.Name = "SaveBTN"
        Me.SaveBTN.Size = New System.Drawing.Size(260, 23)
        Me.SaveBTN.TabIndex = 15
        Me.SaveBTN.Text = "Save"
        Me.SaveBTN.UseVisualStyleBackColor = True
        '
        'BackBTN
        '
        Me.BackBTN.Location = New System.Drawing.Point(12, 288)
        Me.BackBTN.Name = "BackBTN"
        Me.BackBTN.Size = New System.Drawing.Size(260, 23)
        Me.BackBTN.TabIndex = 16
        Me.BackBTN.Text = "Back"
        Me.BackBTN.UseVisualStyleBackColor = True
        '
        'DeleteBTN
        '
        Me.DeleteBTN.Enabled = False
        Me.DeleteBTN.Location = New System.Drawing.Point(12, 259)
        Me.DeleteBTN.Name = "DeleteBTN"
        Me.DeleteBTN.Size = New System.Drawing.Size(260, 23)
        Me.DeleteBTN.TabIndex = 17
        Me.DeleteBTN.Text = "Delete"
        Me.DeleteBTN.UseVisualStyleBackColor = True
        '
        'WhiteListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 320)
        Me.Controls.Add(Me.DeleteBTN)
        Me.Controls.Add(Me.BackBTN)
        Me.Controls.Add(Me.SaveBTN)
        Me.Controls.Add(Me.SaveChanges)
        Me.Controls.Add(Me.ChangesNotSaved)
        Me.Controls.Add(Me.ListBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WhiteListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WhiteListForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents SaveChanges As System.Windows.Forms.Label
    Friend WithEvents ChangesNotSaved As System.Windows.Forms.Label
    Friend WithEvents SaveBTN As System.Windows.Forms.Button
    Friend WithEvents BackBTN As System.Windows.Forms.Button
    Friend WithEvents DeleteBTN As System.Windows.Forms.Button
End Class
