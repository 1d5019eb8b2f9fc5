<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MessageForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageForm))
        Me.YesBTN = New System.Windows.Forms.Button()
        Me.NoBTN = New System.Windows.Forms.Button()
        Me.CancelBTN = New System.Windows.Forms.Button()
        Me.OkBTN = New System.Windows.Forms.Button()
        Me.MessageBody = New System.Windows.Forms.Label()
        Me.MoveBTN = New System.Windows.Forms.Label()
        Me.CopyBTN = New System.Windows.Forms.Label()
        Me.NothingBTN = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'YesBTN
        '
        Me.YesBTN.Location = New System.Drawing.Point(19, 141)
        Me.YesBTN.Name = "YesBTN"
        Me.YesBTN.Size = New System.Drawing.Size(123, 23)
        Me.YesBTN.TabIndex = 1
        Me.YesBTN.Text = "Yes"
        Me.YesBTN.UseVisualStyleBackColor = True
        '
        'NoBTN
        '
        Me.NoBTN.Location = New System.Drawing.Point(19, 170)
        Me.NoBTN.Name = "NoBTN"
        Me.NoBTN.Size = New System.Drawing.Size(123, 23)
        Me.NoBTN.TabIndex = 2
        Me.NoBTN.Text = "No"
        Me.NoBTN.UseVisualStyleBackColor = True
        '
        'CancelBTN
        '
        Me.CancelBTN.Location = New System.Drawing.Point(19, 199)
        Me.CancelBTN.Name = "CancelBTN"
        Me.CancelBTN.Size = New System.Drawing.Size(123, 23)
        Me.CancelBTN.TabIndex = 3
        Me.CancelBTN.Text = "Cancel"
        Me.CancelBTN.UseVisualStyleBackColor = True
        '
        'OkBTN
        '
        Me.OkBTN.Location = New System.Drawing.Point(19, 228)
        Me.OkBTN.Name = "OkBTN"
        Me.OkBTN.Size = New System.Drawing.Size(123, 23)
        Me.OkBTN.TabIndex = 4
        Me.OkBTN.Text = "Ok"
        Me.OkBTN.UseVisualStyleBackColor = True
        '
        'MessageBody
        '
        Me.MessageBody.AutoSize = True
        Me.MessageBody.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MessageBody.Location = New System.Drawing.Point(23, 30)
        Me.MessageBody.Name = "MessageBody"
        Me.MessageBody.Size = New System.Drawing.Size(0, 20)
        Me.MessageBody.TabIndex = 6
        Me.MessageBody.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MoveBTN
        '
        Me.MoveBTN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MoveBTN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MoveBTN.Location = New System.Drawing.Point(19, 63)
        Me.MoveBTN.Name = "MoveBTN"
        Me.MoveBTN.Size = New System.Drawing.Size(123, 16)
        Me.MoveBTN.TabIndex = 7
        Me.MoveBTN.Text = "Move"
        Me.MoveBTN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MoveBTN.Visible = False
        '
        'CopyBTN
        '
        Me.CopyBTN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CopyBTN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CopyBTN.Location = New System.Drawing.Point(19, 88)
        Me.CopyBTN.Name = "CopyBTN"
        Me.CopyBTN.Size = New System.Drawing.Size(123, 16)
        Me.CopyBTN.TabIndex = 8
        Me.CopyBTN.Text = "Copy"
        Me.CopyBTN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CopyBTN.Visible = False
        '
        'NothingBTN
        '
        Me.NothingBTN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NothingBTN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NothingBTN.Location = New System.Drawing.Point(19, 112)
        Me.NothingBTN.Name = "NothingBTN"
        Me.NothingBTN.Size = New System.Drawing.Size(123, 16)
        Me.NothingBTN.TabIndex = 9
        Me.NothingBTN.Text = "Nothing"
        Me.NothingBTN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NothingBTN.Visible = False
        '
        'MessageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(237, 313)
        Me.ControlBox = False
        Me.Controls.Add(Me.NothingBTN)
        Me.Controls.Add(Me.CopyBTN)
        Me.Controls.Add(Me.MoveBTN)
        Me.Controls.Add(Me.MessageBody)
        Me.Controls.Add(Me.OkBTN)
        Me.Controls.Add(Me.CancelBTN)
        Me.Controls.Add(Me.NoBTN)
        Me.Controls.Add(Me.YesBTN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MessageForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "APK Organize"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents YesBTN As System.Windows.Forms.Button
    Friend WithEvents NoBTN As System.Windows.Forms.Button
    Friend WithEvents CancelBTN As System.Windows.Forms.Button
    Friend WithEvents OkBTN As System.Windows.Forms.Button
    Friend WithEvents MessageBody As System.Windows.Forms.Label
    Friend WithEvents MoveBTN As System.Windows.Forms.Label
    Friend WithEvents CopyBTN As System.Windows.Forms.Label
    Friend WithEvents NothingBTN As System.Windows.Forms.Label
End Class
