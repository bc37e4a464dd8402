<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainForm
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportImage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportACO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportCCS = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.pnTools = New System.Windows.Forms.Panel
        Me.btnColor = New System.Windows.Forms.Button
        Me.btnGenerate = New System.Windows.Forms.Button
        Me.btnLock = New System.Windows.Forms.Button
        Me.pbL = New System.Windows.Forms.PictureBox
        Me.tbL = New System.Windows.Forms.TrackBar
        Me.pbC = New System.Windows.Forms.PictureBox
        Me.tbC = New System.Windows.Forms.TrackBar
        Me.cbStyle = New System.Windows.Forms.ComboBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lbStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1.SuspendLayout()
        Me.pnTools.SuspendLayout()
        CType(Me.pbL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(400, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSave, Me.mnuExportImage, Me.mnuExportACO, Me.mnuExportCCS, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "&Open palette..."
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "&Save palette..."
        '
        'mnuExportImage
        '
        Me.mnuExportImage.Name = "mnuExportImage"
        Me.mnuExportImage.Text = "Export &image..."
        '
        'mnuExportACO
        '
        Me.mnuExportACO.Name = "mnuExportACO"
        Me.mnuExportACO.Text = "Export &Adobe swatch (.aco)..."
        '
        'mnuExportCCS
        '
        Me.mnuExportCCS.Name = "mnuExportCCS"
        Me.mnuExportCCS.Text = "Export Solid&Works palette (.ccs)..."
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "E&xit"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConfig})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "&Tools"
        '
        'mnuConfig
        '
        Me.mnuConfig.Name = "mnuConfig"
        Me.mnuConfig.Text = "&Configurations..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "&About..."
        '
        'pnTools
        '
        Me.pnTools.BackColor = System.Drawing.Color.Transparent
        Me.pnTools.Controls.Add(Me.btnColor)
        Me.pnTools.Controls.Add(Me.btnGenerate)
        Me.pnTools.Controls.Add(Me.btnLock)
        Me.pnTools.Controls.Add(Me.pbL)
        Me.pnTools.Controls.Add(Me.tbL)
        Me.pnTools.Controls.Add(Me.pbC)
        Me.pnTools.Controls.Add(Me.tbC)
        Me.pnTools.Controls.Add(Me.cbStyle)
        Me.pnTools.Location = New System.Drawing.Point(0, 24)
        Me.pnTools.Name = "pnTools"
        Me.pnTools.Size = New System.Drawing.Size(140, 200)
        Me.pnTools.TabIndex = 1
        '
        'btnColor
        '
        Me.btnColor.Image = Global.GenoPal.My.Resources.Resources.ColorPicker
        Me.btnColor.Location = New System.Drawing.Point(8, 8)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(124, 28)
        Me.btnColor.TabIndex = 0
        Me.btnColor.Text = "Base color"
        Me.btnColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Image = Global.GenoPal.My.Resources.Resources.gp2_1generate
        Me.btnGenerate.Location = New System.Drawing.Point(8, 40)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(124, 28)
        Me.btnGenerate.TabIndex = 1
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'btnLock
        '
        Me.btnLock.Location = New System.Drawing.Point(8, 72)
        Me.btnLock.Name = "btnLock"
        Me.btnLock.Size = New System.Drawing.Size(124, 24)
        Me.btnLock.TabIndex = 2
        Me.btnLock.Text = "Lock / Unlock"
        Me.btnLock.UseVisualStyleBackColor = True
        '
        'pbL
        '
        Me.pbL.Image = Global.GenoPal.My.Resources.Resources.gp2_1L
        Me.pbL.Location = New System.Drawing.Point(8, 104)
        Me.pbL.Name = "pbL"
        Me.pbL.Size = New System.Drawing.Size(24, 24)
        Me.pbL.TabIndex = 3
        Me.pbL.TabStop = False
        '
        'tbL
        '
        Me.tbL.AutoSize = False
        Me.tbL.Location = New System.Drawing.Point(36, 102)
        Me.tbL.Maximum = 100
        Me.tbL.Name = "tbL"
        Me.tbL.Size = New System.Drawing.Size(96, 28)
        Me.tbL.TabIndex = 4
        Me.tbL.TickFrequency = 10
        '
        'pbC
        '
        Me.pbC.Image = Global.GenoPal.My.Resources.Resources.gp2_1C
        Me.pbC.Location = New System.Drawing.Point(8, 136)
        Me.pbC.Name = "pbC"
        Me.pbC.Size = New System.Drawing.Size(24, 24)
        Me.pbC.TabIndex = 5
        Me.pbC.TabStop = False
        '
        'tbC
        '
        Me.tbC.AutoSize = False
        Me.tbC.Location = New System.Drawing.Point(36, 134)
        Me.tbC.Maximum = 100
        Me.tbC.Name = "tbC"
        Me.tbC.Size = New System.Drawing.Size(96, 28)
        Me.tbC.TabIndex = 6
        Me.tbC.TickFrequency = 10
        '
        'cbStyle
        '
        Me.cbStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStyle.Items.AddRange(New Object() {"16-patch", "4-patch", "Slim", "Custom", "Huge"})
        Me.cbStyle.Location = New System.Drawing.Point(8, 170)
        Me.cbStyle.Name = "cbStyle"
        Me.cbStyle.Size = New System.Drawing.Size(124, 21)
        Me.cbStyle.TabIndex = 7
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbStatus})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 2
        '
        'lbStatus
        '
        Me.lbStatus.Name = "lbStatus"
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "GenoPalette palette (*.ncf)|*.ncf"
        '
        'mainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.GenoPal.My.Resources.Resources.gp2_1back
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.Add(Me.pnTools)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.GenoPal.My.Resources.Resources.GP32
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "mainForm"
        Me.Text = "GenoPalette"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnTools.ResumeLayout(False)
        CType(Me.pbL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportACO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportCCS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnTools As System.Windows.Forms.Panel
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents btnLock As System.Windows.Forms.Button
    Friend WithEvents pbL As System.Windows.Forms.PictureBox
    Friend WithEvents tbL As System.Windows.Forms.TrackBar
    Friend WithEvents pbC As System.Windows.Forms.PictureBox
    Friend WithEvents tbC As System.Windows.Forms.TrackBar
    Friend WithEvents cbStyle As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lbStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
End Class
