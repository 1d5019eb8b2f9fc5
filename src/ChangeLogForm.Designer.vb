<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeLogForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeLogForm))
        Me.VersionLBL = New System.Windows.Forms.Label()
        Me.ChangeLogBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'VersionLBL
        '
        Me.VersionLBL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.VersionLBL.Location = New System.Drawing.Point(15, 9)
        Me.VersionLBL.Name = "VersionLBL"
        Me.VersionLBL.Size = New System.Drawing.Size(257, 37)
        Me.VersionLBL.TabIndex = 0
        Me.VersionLBL.Text = "Version"
        Me.VersionLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChangeLogBox
        '
        Me.ChangeLogBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChangeLogBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChangeLogBox.Location = New System.Drawing.Point(15, 49)
        Me.ChangeLogBox.Multiline = True
        Me.ChangeLogBox.Name = "ChangeLogBox"
        Me.ChangeLogBox.ReadOnly = True
        Me.ChangeLogBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ChangeLogBox.Size = New System.Drawing.Size(257, 319)
        Me.ChangeLogBox.TabIndex = 1
        Me.ChangeLogBox.Text = "Change Log"
        Me.ChangeLogBox.WordWrap = False
        '
        'ChangeLogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 380)
        Me.Controls.Add(Me.ChangeLogBox)
        Me.Controls.Add(Me.VersionLBL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ChangeLogForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents VersionLBL As System.Windows.Forms.Label
    Public WithEvents ChangeLogBox As System.Windows.Forms.TextBox
End Class
