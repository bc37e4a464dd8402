<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gBlicenseGUI
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(gBlicenseGUI))
    Me.pnBackGround = New System.Windows.Forms.Panel
    Me.txRegNo = New System.Windows.Forms.TextBox
    Me.lbLoading = New System.Windows.Forms.Label
    Me.tbUnlockCode = New System.Windows.Forms.TextBox
    Me.lbUnlockCode = New System.Windows.Forms.Label
    Me.tbCompanyName = New System.Windows.Forms.TextBox
    Me.lbCompanyName = New System.Windows.Forms.Label
    Me.tbUserName = New System.Windows.Forms.TextBox
    Me.lbUserName = New System.Windows.Forms.Label
    Me.cmdClose = New System.Windows.Forms.Button
    Me.lbVersion = New System.Windows.Forms.Label
    Me.cmdTry = New System.Windows.Forms.Button
    Me.lbDaysRemaining = New System.Windows.Forms.Label
    Me.lbCopyright = New System.Windows.Forms.Label
    Me.lbNotice = New System.Windows.Forms.Label
    Me.cmdRegister = New System.Windows.Forms.Button
    Me.pbTitle = New System.Windows.Forms.PictureBox
    Me.pnBackGround.SuspendLayout()
    CType(Me.pbTitle, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pnBackGround
    '
    Me.pnBackGround.AutoSize = True
    Me.pnBackGround.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.pnBackGround.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.pnBackGround.BackgroundImage = Global.gBlicense.My.Resources.Resources.GenovateLicenseScreen_bkgr
    Me.pnBackGround.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.pnBackGround.Controls.Add(Me.txRegNo)
    Me.pnBackGround.Controls.Add(Me.lbLoading)
    Me.pnBackGround.Controls.Add(Me.tbUnlockCode)
    Me.pnBackGround.Controls.Add(Me.lbUnlockCode)
    Me.pnBackGround.Controls.Add(Me.tbCompanyName)
    Me.pnBackGround.Controls.Add(Me.lbCompanyName)
    Me.pnBackGround.Controls.Add(Me.tbUserName)
    Me.pnBackGround.Controls.Add(Me.lbUserName)
    Me.pnBackGround.Controls.Add(Me.cmdClose)
    Me.pnBackGround.Controls.Add(Me.lbVersion)
    Me.pnBackGround.Controls.Add(Me.cmdTry)
    Me.pnBackGround.Controls.Add(Me.lbDaysRemaining)
    Me.pnBackGround.Controls.Add(Me.lbCopyright)
    Me.pnBackGround.Controls.Add(Me.lbNotice)
    Me.pnBackGround.Controls.Add(Me.cmdRegister)
    Me.pnBackGround.Controls.Add(Me.pbTitle)
    Me.pnBackGround.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnBackGround.Location = New System.Drawing.Point(0, 0)
    Me.pnBackGround.Name = "pnBackGround"
    Me.pnBackGround.Size = New System.Drawing.Size(514, 335)
    Me.pnBackGround.TabIndex = 0
    '
    'txRegNo
    '
    Me.txRegNo.BackColor = System.Drawing.Color.Silver
    Me.txRegNo.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txRegNo.Location = New System.Drawing.Point(29, 65)
    Me.txRegNo.Name = "txRegNo"
    Me.txRegNo.ReadOnly = True
    Me.txRegNo.Size = New System.Drawing.Size(302, 13)
    Me.txRegNo.TabIndex = 20
    '
    'lbLoading
    '
    Me.lbLoading.AutoSize = True
    Me.lbLoading.BackColor = System.Drawing.Color.Transparent
    Me.lbLoading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbLoading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbLoading.Location = New System.Drawing.Point(25, 194)
    Me.lbLoading.Name = "lbLoading"
    Me.lbLoading.Size = New System.Drawing.Size(64, 13)
    Me.lbLoading.TabIndex = 14
    Me.lbLoading.Text = "Loading..."
    Me.lbLoading.Visible = False
    '
    'tbUnlockCode
    '
    Me.tbUnlockCode.BackColor = System.Drawing.Color.WhiteSmoke
    Me.tbUnlockCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tbUnlockCode.Location = New System.Drawing.Point(28, 171)
    Me.tbUnlockCode.Name = "tbUnlockCode"
    Me.tbUnlockCode.Size = New System.Drawing.Size(302, 20)
    Me.tbUnlockCode.TabIndex = 8
    Me.tbUnlockCode.Text = "- Unlock code -"
    Me.tbUnlockCode.Visible = False
    '
    'lbUnlockCode
    '
    Me.lbUnlockCode.AutoSize = True
    Me.lbUnlockCode.BackColor = System.Drawing.Color.Transparent
    Me.lbUnlockCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbUnlockCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbUnlockCode.Location = New System.Drawing.Point(25, 155)
    Me.lbUnlockCode.Name = "lbUnlockCode"
    Me.lbUnlockCode.Size = New System.Drawing.Size(84, 13)
    Me.lbUnlockCode.TabIndex = 7
    Me.lbUnlockCode.Text = "Unlock Code:"
    Me.lbUnlockCode.Visible = False
    '
    'tbCompanyName
    '
    Me.tbCompanyName.BackColor = System.Drawing.Color.WhiteSmoke
    Me.tbCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tbCompanyName.Location = New System.Drawing.Point(28, 134)
    Me.tbCompanyName.Name = "tbCompanyName"
    Me.tbCompanyName.Size = New System.Drawing.Size(302, 20)
    Me.tbCompanyName.TabIndex = 6
    Me.tbCompanyName.Text = "- Company name - "
    Me.tbCompanyName.Visible = False
    '
    'lbCompanyName
    '
    Me.lbCompanyName.AutoSize = True
    Me.lbCompanyName.BackColor = System.Drawing.Color.Transparent
    Me.lbCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbCompanyName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbCompanyName.Location = New System.Drawing.Point(25, 118)
    Me.lbCompanyName.Name = "lbCompanyName"
    Me.lbCompanyName.Size = New System.Drawing.Size(98, 13)
    Me.lbCompanyName.TabIndex = 5
    Me.lbCompanyName.Text = "Company Name:"
    Me.lbCompanyName.Visible = False
    '
    'tbUserName
    '
    Me.tbUserName.BackColor = System.Drawing.Color.WhiteSmoke
    Me.tbUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tbUserName.Location = New System.Drawing.Point(28, 98)
    Me.tbUserName.Name = "tbUserName"
    Me.tbUserName.Size = New System.Drawing.Size(302, 20)
    Me.tbUserName.TabIndex = 4
    Me.tbUserName.Text = "- Username -"
    Me.tbUserName.Visible = False
    '
    'lbUserName
    '
    Me.lbUserName.AutoSize = True
    Me.lbUserName.BackColor = System.Drawing.Color.Transparent
    Me.lbUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbUserName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbUserName.Location = New System.Drawing.Point(25, 81)
    Me.lbUserName.Name = "lbUserName"
    Me.lbUserName.Size = New System.Drawing.Size(205, 13)
    Me.lbUserName.TabIndex = 3
    Me.lbUserName.Text = "Username / SolidWorks Serial No.:"
    Me.lbUserName.Visible = False
    '
    'cmdClose
    '
    Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdClose.BackColor = System.Drawing.Color.Transparent
    Me.cmdClose.FlatAppearance.BorderSize = 0
    Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmdClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.cmdClose.Location = New System.Drawing.Point(458, 10)
    Me.cmdClose.Name = "cmdClose"
    Me.cmdClose.Size = New System.Drawing.Size(24, 24)
    Me.cmdClose.TabIndex = 19
    Me.cmdClose.Text = "X"
    Me.cmdClose.UseVisualStyleBackColor = False
    '
    'lbVersion
    '
    Me.lbVersion.AutoSize = True
    Me.lbVersion.BackColor = System.Drawing.Color.Transparent
    Me.lbVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbVersion.Location = New System.Drawing.Point(414, 73)
    Me.lbVersion.Name = "lbVersion"
    Me.lbVersion.Size = New System.Drawing.Size(32, 13)
    Me.lbVersion.TabIndex = 11
    Me.lbVersion.Text = "v2.2"
    '
    'cmdTry
    '
    Me.cmdTry.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
    Me.cmdTry.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
    Me.cmdTry.Location = New System.Drawing.Point(372, 144)
    Me.cmdTry.Name = "cmdTry"
    Me.cmdTry.Size = New System.Drawing.Size(72, 21)
    Me.cmdTry.TabIndex = 18
    Me.cmdTry.Text = "Try"
    Me.cmdTry.UseVisualStyleBackColor = True
    '
    'lbDaysRemaining
    '
    Me.lbDaysRemaining.BackColor = System.Drawing.Color.Transparent
    Me.lbDaysRemaining.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbDaysRemaining.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbDaysRemaining.Location = New System.Drawing.Point(354, 163)
    Me.lbDaysRemaining.Name = "lbDaysRemaining"
    Me.lbDaysRemaining.Size = New System.Drawing.Size(109, 31)
    Me.lbDaysRemaining.TabIndex = 16
    Me.lbDaysRemaining.Text = "30 days remaining"
    Me.lbDaysRemaining.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lbCopyright
    '
    Me.lbCopyright.AutoSize = True
    Me.lbCopyright.BackColor = System.Drawing.Color.Transparent
    Me.lbCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbCopyright.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbCopyright.Location = New System.Drawing.Point(26, 223)
    Me.lbCopyright.Name = "lbCopyright"
    Me.lbCopyright.Size = New System.Drawing.Size(375, 13)
    Me.lbCopyright.TabIndex = 13
    Me.lbCopyright.Text = "© Copyright 2005-2006 Dorvevio Pte Ltd. All rights reserved. Patent pending."
    Me.lbCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbNotice
    '
    Me.lbNotice.BackColor = System.Drawing.Color.Transparent
    Me.lbNotice.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbNotice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.lbNotice.Location = New System.Drawing.Point(25, 237)
    Me.lbNotice.Name = "lbNotice"
    Me.lbNotice.Size = New System.Drawing.Size(388, 59)
    Me.lbNotice.TabIndex = 12
    Me.lbNotice.Text = resources.GetString("lbNotice.Text")
    '
    'cmdRegister
    '
    Me.cmdRegister.Location = New System.Drawing.Point(372, 107)
    Me.cmdRegister.Name = "cmdRegister"
    Me.cmdRegister.Size = New System.Drawing.Size(72, 21)
    Me.cmdRegister.TabIndex = 0
    Me.cmdRegister.Text = "Register"
    Me.cmdRegister.UseVisualStyleBackColor = True
    Me.cmdRegister.Visible = False
    '
    'pbTitle
    '
    Me.pbTitle.BackColor = System.Drawing.Color.Transparent
    Me.pbTitle.Location = New System.Drawing.Point(28, 10)
    Me.pbTitle.Name = "pbTitle"
    Me.pbTitle.Size = New System.Drawing.Size(374, 62)
    Me.pbTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.pbTitle.TabIndex = 15
    Me.pbTitle.TabStop = False
    '
    'gBlicenseGUI
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.BackColor = System.Drawing.Color.White
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(514, 335)
    Me.Controls.Add(Me.pnBackGround)
    Me.DoubleBuffered = True
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "gBlicenseGUI"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Dorvevio License Manager"
    Me.TopMost = True
    Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.pnBackGround.ResumeLayout(False)
    Me.pnBackGround.PerformLayout()
    CType(Me.pbTitle, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents pnBackGround As System.Windows.Forms.Panel
  Friend WithEvents lbNotice As System.Windows.Forms.Label
  Friend WithEvents lbVersion As System.Windows.Forms.Label
  Friend WithEvents cmdRegister As System.Windows.Forms.Button
  Friend WithEvents tbUnlockCode As System.Windows.Forms.TextBox
  Friend WithEvents lbUnlockCode As System.Windows.Forms.Label
  Friend WithEvents tbCompanyName As System.Windows.Forms.TextBox
  Friend WithEvents lbCompanyName As System.Windows.Forms.Label
  Friend WithEvents tbUserName As System.Windows.Forms.TextBox
  Friend WithEvents lbUserName As System.Windows.Forms.Label
  Friend WithEvents lbCopyright As System.Windows.Forms.Label
  Friend WithEvents lbLoading As System.Windows.Forms.Label
  Friend WithEvents pbTitle As System.Windows.Forms.PictureBox
  Friend WithEvents lbDaysRemaining As System.Windows.Forms.Label
  Friend WithEvents cmdTry As System.Windows.Forms.Button
  Friend WithEvents cmdClose As System.Windows.Forms.Button
  Friend WithEvents txRegNo As System.Windows.Forms.TextBox

End Class
