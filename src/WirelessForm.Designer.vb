<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WirelessForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WirelessForm))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.HostNameRadio = New System.Windows.Forms.RadioButton()
        Me.IpRadio = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.VarNames = New System.Windows.Forms.ListBox()
        Me.LocalLanguage = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MacText = New System.Windows.Forms.TextBox()
        Me.MacRadio = New System.Windows.Forms.RadioButton()
        Me.PortText = New System.Windows.Forms.TextBox()
        Me.IpText2 = New System.Windows.Forms.TextBox()
        Me.IpText3 = New System.Windows.Forms.TextBox()
        Me.IpText4 = New System.Windows.Forms.TextBox()
        Me.IpText1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 229)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(266, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "&Connect"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 287)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(266, 23)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "&Back"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 258)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(266, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "&Disconnect"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 67)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter IP address or HostName of your device" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can see yo" & _
            "ur device IP address in :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Setting - Developer options - ADB over networ" & _
            "k" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or by installing third party apps"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 177)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(266, 20)
        Me.TextBox1.TabIndex = 9
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HostNameRadio
        '
        Me.HostNameRadio.AutoSize = True
        Me.HostNameRadio.Checked = True
        Me.HostNameRadio.Location = New System.Drawing.Point(15, 92)
        Me.HostNameRadio.Name = "HostNameRadio"
        Me.HostNameRadio.Size = New System.Drawing.Size(78, 17)
        Me.HostNameRadio.TabIndex = 10
        Me.HostNameRadio.TabStop = True
        Me.HostNameRadio.Text = "Host Name"
        Me.HostNameRadio.UseVisualStyleBackColor = True
        '
        'IpRadio
        '
        Me.IpRadio.AutoSize = True
        Me.IpRadio.Location = New System.Drawing.Point(105, 92)
        Me.IpRadio.Name = "IpRadio"
        Me.IpRadio.Size = New System.Drawing.Size(76, 17)
        Me.IpRadio.TabIndex = 11
        Me.IpRadio.Text = "IP Address"
        Me.IpRadio.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(102, 124)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(91, 17)
        Me.CheckBox1.TabIndex = 13
        Me.CheckBox1.Text = "Auto Connect"
        Me.CheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'VarNames
        '
        Me.VarNames.FormattingEnabled = True
        Me.VarNames.Items.AddRange(New Object() {"ConnectedVar", "UnableConnectVar", "TryAgainVar", "DisconnectedVar", "ConnectWaitVar", "NoSuchDeviceVar", "EnterHostNameVar", "EnterMacAddressVar"})
        Me.VarNames.Location = New System.Drawing.Point(194, 236)
        Me.VarNames.Name = "VarNames"
        Me.VarNames.Size = New System.Drawing.Size(64, 69)
        Me.VarNames.TabIndex = 24
        Me.VarNames.Visible = False
        '
        'LocalLanguage
        '
        Me.LocalLanguage.AllowDrop = True
        Me.LocalLanguage.AllowUserToAddRows = False
        Me.LocalLanguage.AllowUserToResizeColumns = False
        Me.LocalLanguage.AllowUserToResizeRows = False
        Me.LocalLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LocalLanguage.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.LocalLanguage.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.LocalLanguage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LocalLanguage.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.LocalLanguage.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.LocalLanguage.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.LocalLanguage.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.LocalLanguage.EnableHeadersVisualStyles = False
        Me.LocalLanguage.Location = New System.Drawing.Point(22, 237)
        Me.LocalLanguage.Name = "LocalLanguage"
        Me.LocalLanguage.ReadOnly = True
        Me.LocalLanguage.RowHeadersVisible = False
        Me.LocalLanguage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocalLanguage.Size = New System.Drawing.Size(78, 63)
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
        'MacText
        '
        Me.MacText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MacText.Location = New System.Drawing.Point(12, 152)
        Me.MacText.Name = "MacText"
        Me.MacText.Size = New System.Drawing.Size(266, 20)
        Me.MacText.TabIndex = 8
        Me.MacText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MacRadio
        '
        Me.MacRadio.AutoSize = True
        Me.MacRadio.Location = New System.Drawing.Point(191, 92)
        Me.MacRadio.Name = "MacRadio"
        Me.MacRadio.Size = New System.Drawing.Size(87, 17)
        Me.MacRadio.TabIndex = 12
        Me.MacRadio.Text = "Mac Address"
        Me.MacRadio.UseVisualStyleBackColor = True
        '
        'PortText
        '
        Me.PortText.Location = New System.Drawing.Point(217, 203)
        Me.PortText.MaxLength = 5
        Me.PortText.Name = "PortText"
        Me.PortText.Size = New System.Drawing.Size(40, 20)
        Me.PortText.TabIndex = 4
        Me.PortText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IpText2
        '
        Me.IpText2.Location = New System.Drawing.Point(79, 203)
        Me.IpText2.MaxLength = 3
        Me.IpText2.Name = "IpText2"
        Me.IpText2.Size = New System.Drawing.Size(40, 20)
        Me.IpText2.TabIndex = 1
        Me.IpText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IpText3
        '
        Me.IpText3.Location = New System.Drawing.Point(125, 203)
        Me.IpText3.MaxLength = 3
        Me.IpText3.Name = "IpText3"
        Me.IpText3.Size = New System.Drawing.Size(40, 20)
        Me.IpText3.TabIndex = 2
        Me.IpText3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IpText4
        '
        Me.IpText4.Location = New System.Drawing.Point(171, 203)
        Me.IpText4.MaxLength = 3
        Me.IpText4.Name = "IpText4"
        Me.IpText4.Size = New System.Drawing.Size(40, 20)
        Me.IpText4.TabIndex = 3
        Me.IpText4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IpText1
        '
        Me.IpText1.Location = New System.Drawing.Point(33, 203)
        Me.IpText1.MaxLength = 3
        Me.IpText1.Name = "IpText1"
        Me.IpText1.Size = New System.Drawing.Size(40, 20)
        Me.IpText1.TabIndex = 0
        Me.IpText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.Location = New System.Drawing.Point(71, 207)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(10, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label5.Location = New System.Drawing.Point(117, 207)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(10, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(163, 207)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "-"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label7.Location = New System.Drawing.Point(209, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = ":"
        '
        'WirelessForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 324)
        Me.Controls.Add(Me.PortText)
        Me.Controls.Add(Me.IpText2)
        Me.Controls.Add(Me.IpText3)
        Me.Controls.Add(Me.IpText4)
        Me.Controls.Add(Me.IpText1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MacRadio)
        Me.Controls.Add(Me.MacText)
        Me.Controls.Add(Me.VarNames)
        Me.Controls.Add(Me.LocalLanguage)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.IpRadio)
        Me.Controls.Add(Me.HostNameRadio)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "WirelessForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ADB Wireless"
        CType(Me.LocalLanguage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents HostNameRadio As System.Windows.Forms.RadioButton
    Friend WithEvents IpRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents VarNames As System.Windows.Forms.ListBox
    Friend WithEvents LocalLanguage As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MacText As System.Windows.Forms.TextBox
    Friend WithEvents MacRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PortText As System.Windows.Forms.TextBox
    Friend WithEvents IpText2 As System.Windows.Forms.TextBox
    Friend WithEvents IpText3 As System.Windows.Forms.TextBox
    Friend WithEvents IpText4 As System.Windows.Forms.TextBox
    Friend WithEvents IpText1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
