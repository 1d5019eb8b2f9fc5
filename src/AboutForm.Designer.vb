<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.NameVersionLBL = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.authorNameLBL = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TwitterBTN = New System.Windows.Forms.PictureBox()
        Me.fbBTN = New System.Windows.Forms.PictureBox()
        Me.gPlusBTN = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TranslateInfo = New System.Windows.Forms.Label()
        Me.OpenFailed = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LicenceUses = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.ViewLicenceLBL = New System.Windows.Forms.Label()
        Me.ViewLicence2LBL = New System.Windows.Forms.Label()
        Me.thanksLBL = New System.Windows.Forms.Label()
        Me.fastPushLBL = New System.Windows.Forms.Label()
        Me.fastPushImage = New System.Windows.Forms.PictureBox()
        Me.authorLBL = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TwitterBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fbBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gPlusBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fastPushImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameVersionLBL
        '
        Me.NameVersionLBL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NameVersionLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NameVersionLBL.Location = New System.Drawing.Point(74, 12)
        Me.NameVersionLBL.Name = "NameVersionLBL"
        Me.NameVersionLBL.Size = New System.Drawing.Size(126, 46)
        Me.NameVersionLBL.TabIndex = 10
        Me.NameVersionLBL.Text = "About"
        Me.NameVersionLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'authorNameLBL
        '
        Me.authorNameLBL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.authorNameLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.authorNameLBL.Location = New System.Drawing.Point(282, 50)
        Me.authorNameLBL.Name = "authorNameLBL"
        Me.authorNameLBL.Size = New System.Drawing.Size(126, 20)
        Me.authorNameLBL.TabIndex = 12
        Me.authorNameLBL.Text = "Sam Porter"
        Me.authorNameLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(Global.ApkOrganize.AppResources.DscPhoto(), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(226, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 61)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.Location = New System.Drawing.Point(172, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 26)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Dana"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TwitterBTN
        '
        Me.TwitterBTN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TwitterBTN.Image = CType(Global.ApkOrganize.AppResources.TwitterIcon(), System.Drawing.Image)
        Me.TwitterBTN.Location = New System.Drawing.Point(338, 89)
        Me.TwitterBTN.Name = "TwitterBTN"
        Me.TwitterBTN.Size = New System.Drawing.Size(50, 46)
        Me.TwitterBTN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TwitterBTN.TabIndex = 26
        Me.TwitterBTN.TabStop = False
        '
        'fbBTN
        '
        Me.fbBTN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fbBTN.Image = CType(Global.ApkOrganize.AppResources.FacebookIcon(), System.Drawing.Image)
        Me.fbBTN.Location = New System.Drawing.Point(226, 89)
        Me.fbBTN.Name = "fbBTN"
        Me.fbBTN.Size = New System.Drawing.Size(50, 46)
        Me.fbBTN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.fbBTN.TabIndex = 25
        Me.fbBTN.TabStop = False
        '
        'gPlusBTN
        '
        Me.gPlusBTN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gPlusBTN.Image = CType(Global.ApkOrganize.AppResources.GooglePlusIcon(), System.Drawing.Image)
        Me.gPlusBTN.Location = New System.Drawing.Point(282, 89)
        Me.gPlusBTN.Name = "gPlusBTN"
        Me.gPlusBTN.Size = New System.Drawing.Size(50, 46)
        Me.gPlusBTN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.gPlusBTN.TabIndex = 24
        Me.gPlusBTN.TabStop = False
        '
        'Label6
        '
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(288, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 26)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Lee Harmon"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TranslateInfo
        '
        Me.TranslateInfo.AllowDrop = True
        Me.TranslateInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TranslateInfo.Location = New System.Drawing.Point(110, 339)
        Me.TranslateInfo.Name = "TranslateInfo"
        Me.TranslateInfo.Size = New System.Drawing.Size(200, 37)
        Me.TranslateInfo.TabIndex = 22
        Me.TranslateInfo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'OpenFailed
        '
        Me.OpenFailed.AutoSize = True
        Me.OpenFailed.Location = New System.Drawing.Point(12, 339)
        Me.OpenFailed.Name = "OpenFailed"
        Me.OpenFailed.Size = New System.Drawing.Size(120, 13)
        Me.OpenFailed.TabIndex = 24
        Me.OpenFailed.Text = "Link copied to clipboard"
        Me.OpenFailed.Visible = False
        '
        'Label5
        '
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(12, 296)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(396, 15)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "author@mail.example"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 26)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Pat Morgan"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LicenceUses
        '
        Me.LicenceUses.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LicenceUses.Location = New System.Drawing.Point(12, 216)
        Me.LicenceUses.Name = "LicenceUses"
        Me.LicenceUses.Size = New System.Drawing.Size(396, 23)
        Me.LicenceUses.TabIndex = 29
        Me.LicenceUses.Text = "APK Organize uses the following open-source libraries:"
        Me.LicenceUses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(57, 248)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(100, 23)
        Me.LinkLabel1.TabIndex = 30
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "NUnrar "
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(265, 248)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(100, 23)
        Me.LinkLabel2.TabIndex = 30
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Dot Net Zip"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ViewLicenceLBL
        '
        Me.ViewLicenceLBL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ViewLicenceLBL.Location = New System.Drawing.Point(60, 273)
        Me.ViewLicenceLBL.Name = "ViewLicenceLBL"
        Me.ViewLicenceLBL.Size = New System.Drawing.Size(97, 23)
        Me.ViewLicenceLBL.TabIndex = 29
        Me.ViewLicenceLBL.Text = "View"
        Me.ViewLicenceLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ViewLicence2LBL
        '
        Me.ViewLicence2LBL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ViewLicence2LBL.Location = New System.Drawing.Point(268, 273)
        Me.ViewLicence2LBL.Name = "ViewLicence2LBL"
        Me.ViewLicence2LBL.Size = New System.Drawing.Size(97, 23)
        Me.ViewLicence2LBL.TabIndex = 29
        Me.ViewLicence2LBL.Text = "View"
        Me.ViewLicence2LBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'thanksLBL
        '
        Me.thanksLBL.Cursor = System.Windows.Forms.Cursors.Default
        Me.thanksLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.thanksLBL.Location = New System.Drawing.Point(141, 151)
        Me.thanksLBL.Name = "thanksLBL"
        Me.thanksLBL.Size = New System.Drawing.Size(151, 19)
        Me.thanksLBL.TabIndex = 14
        Me.thanksLBL.Text = "Special Thanks to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.thanksLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fastPushLBL
        '
        Me.fastPushLBL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fastPushLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.fastPushLBL.Location = New System.Drawing.Point(74, 89)
        Me.fastPushLBL.Name = "fastPushLBL"
        Me.fastPushLBL.Size = New System.Drawing.Size(126, 46)
        Me.fastPushLBL.TabIndex = 10
        Me.fastPushLBL.Text = "FastPush"
        Me.fastPushLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fastPushImage
        '
        Me.fastPushImage.Image = CType(Global.ApkOrganize.AppResources.icon, System.Drawing.Image)
        Me.fastPushImage.Location = New System.Drawing.Point(12, 89)
        Me.fastPushImage.Name = "fastPushImage"
        Me.fastPushImage.Size = New System.Drawing.Size(50, 46)
        Me.fastPushImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.fastPushImage.TabIndex = 11
        Me.fastPushImage.TabStop = False
        '
        'authorLBL
        '
        Me.authorLBL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.authorLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.authorLBL.Location = New System.Drawing.Point(282, 22)
        Me.authorLBL.Name = "authorLBL"
        Me.authorLBL.Size = New System.Drawing.Size(126, 20)
        Me.authorLBL.TabIndex = 12
        Me.authorLBL.Text = "Author" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.authorLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AboutForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 359)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.ViewLicence2LBL)
        Me.Controls.Add(Me.ViewLicenceLBL)
        Me.Controls.Add(Me.LicenceUses)
        Me.Controls.Add(Me.TwitterBTN)
        Me.Controls.Add(Me.gPlusBTN)
        Me.Controls.Add(Me.fbBTN)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.OpenFailed)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.thanksLBL)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.authorLBL)
        Me.Controls.Add(Me.authorNameLBL)
        Me.Controls.Add(Me.fastPushImage)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.fastPushLBL)
        Me.Controls.Add(Me.NameVersionLBL)
        Me.Controls.Add(Me.TranslateInfo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TwitterBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fbBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gPlusBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fastPushImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameVersionLBL As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents authorNameLBL As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TranslateInfo As System.Windows.Forms.Label
    Friend WithEvents OpenFailed As System.Windows.Forms.Label
    Friend WithEvents gPlusBTN As System.Windows.Forms.PictureBox
    Friend WithEvents TwitterBTN As System.Windows.Forms.PictureBox
    Friend WithEvents fbBTN As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LicenceUses As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents ViewLicenceLBL As System.Windows.Forms.Label
    Friend WithEvents ViewLicence2LBL As System.Windows.Forms.Label
    Friend WithEvents thanksLBL As System.Windows.Forms.Label
    Friend WithEvents fastPushLBL As System.Windows.Forms.Label
    Friend WithEvents fastPushImage As System.Windows.Forms.PictureBox
    Friend WithEvents authorLBL As System.Windows.Forms.Label
End Class
