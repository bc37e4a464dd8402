<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class configForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(configForm))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.gbDisplayValue = New System.Windows.Forms.GroupBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.gbCustom = New System.Windows.Forms.GroupBox
        Me.udRows = New System.Windows.Forms.NumericUpDown
        Me.udCols = New System.Windows.Forms.NumericUpDown
        Me.udGap = New System.Windows.Forms.NumericUpDown
        Me.udCellSize = New System.Windows.Forms.NumericUpDown
        Me.udC = New System.Windows.Forms.NumericUpDown
        Me.udL = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.gbSensitivity = New System.Windows.Forms.GroupBox
        Me.cbLayout = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.rbRGB = New System.Windows.Forms.RadioButton
        Me.rbCMYK = New System.Windows.Forms.RadioButton
        Me.rbHEX = New System.Windows.Forms.RadioButton
        Me.rbHSB = New System.Windows.Forms.RadioButton
        Me.gbDisplayValue.SuspendLayout()
        Me.gbCustom.SuspendLayout()
        CType(Me.udRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udCols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udGap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udCellSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSensitivity.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(12, 294)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'gbDisplayValue
        '
        Me.gbDisplayValue.Controls.Add(Me.rbHSB)
        Me.gbDisplayValue.Controls.Add(Me.rbRGB)
        Me.gbDisplayValue.Controls.Add(Me.rbCMYK)
        Me.gbDisplayValue.Controls.Add(Me.rbHEX)
        Me.gbDisplayValue.Location = New System.Drawing.Point(12, 218)
        Me.gbDisplayValue.Name = "gbDisplayValue"
        Me.gbDisplayValue.Size = New System.Drawing.Size(153, 70)
        Me.gbDisplayValue.TabIndex = 2
        Me.gbDisplayValue.TabStop = False
        Me.gbDisplayValue.Text = "Display Value"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(93, 294)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(35, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Cell Size"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(55, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Gap"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "No. of Columns"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "No. of Rows"
        '
        'gbCustom
        '
        Me.gbCustom.Controls.Add(Me.udRows)
        Me.gbCustom.Controls.Add(Me.udCols)
        Me.gbCustom.Controls.Add(Me.udGap)
        Me.gbCustom.Controls.Add(Me.udCellSize)
        Me.gbCustom.Controls.Add(Me.Label4)
        Me.gbCustom.Controls.Add(Me.Label3)
        Me.gbCustom.Controls.Add(Me.Label1)
        Me.gbCustom.Controls.Add(Me.Label2)
        Me.gbCustom.Location = New System.Drawing.Point(12, 12)
        Me.gbCustom.Name = "gbCustom"
        Me.gbCustom.Size = New System.Drawing.Size(153, 123)
        Me.gbCustom.TabIndex = 12
        Me.gbCustom.TabStop = False
        Me.gbCustom.Text = "Custom Palette"
        '
        'udRows
        '
        Me.udRows.Location = New System.Drawing.Point(88, 71)
        Me.udRows.Name = "udRows"
        Me.udRows.Size = New System.Drawing.Size(44, 20)
        Me.udRows.TabIndex = 17
        Me.udRows.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'udCols
        '
        Me.udCols.Location = New System.Drawing.Point(88, 97)
        Me.udCols.Name = "udCols"
        Me.udCols.Size = New System.Drawing.Size(44, 20)
        Me.udCols.TabIndex = 16
        Me.udCols.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'udGap
        '
        Me.udGap.Location = New System.Drawing.Point(88, 45)
        Me.udGap.Name = "udGap"
        Me.udGap.Size = New System.Drawing.Size(44, 20)
        Me.udGap.TabIndex = 15
        Me.udGap.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'udCellSize
        '
        Me.udCellSize.Location = New System.Drawing.Point(88, 19)
        Me.udCellSize.Name = "udCellSize"
        Me.udCellSize.Size = New System.Drawing.Size(44, 20)
        Me.udCellSize.TabIndex = 14
        Me.udCellSize.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'udC
        '
        Me.udC.Location = New System.Drawing.Point(88, 19)
        Me.udC.Name = "udC"
        Me.udC.Size = New System.Drawing.Size(44, 20)
        Me.udC.TabIndex = 15
        Me.udC.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'udL
        '
        Me.udL.Location = New System.Drawing.Point(88, 45)
        Me.udL.Name = "udL"
        Me.udL.Size = New System.Drawing.Size(44, 20)
        Me.udL.TabIndex = 16
        Me.udL.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Lightness"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Chroma"
        '
        'gbSensitivity
        '
        Me.gbSensitivity.Controls.Add(Me.udL)
        Me.gbSensitivity.Controls.Add(Me.Label6)
        Me.gbSensitivity.Controls.Add(Me.udC)
        Me.gbSensitivity.Controls.Add(Me.Label5)
        Me.gbSensitivity.Location = New System.Drawing.Point(12, 141)
        Me.gbSensitivity.Name = "gbSensitivity"
        Me.gbSensitivity.Size = New System.Drawing.Size(153, 71)
        Me.gbSensitivity.TabIndex = 19
        Me.gbSensitivity.TabStop = False
        Me.gbSensitivity.Text = "Slider Sensitivity"
        '
        'cbLayout
        '
        Me.cbLayout.FormattingEnabled = True
        Me.cbLayout.Items.AddRange(New Object() {"16-patch", "4-patch", "Custom", "Huge", "Slim"})
        Me.cbLayout.Location = New System.Drawing.Point(269, 26)
        Me.cbLayout.Name = "cbLayout"
        Me.cbLayout.Size = New System.Drawing.Size(77, 21)
        Me.cbLayout.Sorted = True
        Me.cbLayout.TabIndex = 20
        Me.cbLayout.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(190, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Default Layout"
        '
        'rbRGB
        '
        Me.rbRGB.AutoSize = True
        Me.rbRGB.Checked = True
        Me.rbRGB.Location = New System.Drawing.Point(19, 22)
        Me.rbRGB.Name = "rbRGB"
        Me.rbRGB.Size = New System.Drawing.Size(48, 17)
        Me.rbRGB.TabIndex = 22
        Me.rbRGB.TabStop = True
        Me.rbRGB.Text = "RGB"
        Me.rbRGB.UseVisualStyleBackColor = True
        '
        'rbCMYK
        '
        Me.rbCMYK.AutoSize = True
        Me.rbCMYK.Location = New System.Drawing.Point(83, 45)
        Me.rbCMYK.Name = "rbCMYK"
        Me.rbCMYK.Size = New System.Drawing.Size(55, 17)
        Me.rbCMYK.TabIndex = 23
        Me.rbCMYK.Text = "CMYK"
        Me.rbCMYK.UseVisualStyleBackColor = True
        '
        'rbHEX
        '
        Me.rbHEX.AutoSize = True
        Me.rbHEX.Location = New System.Drawing.Point(83, 22)
        Me.rbHEX.Name = "rbHEX"
        Me.rbHEX.Size = New System.Drawing.Size(47, 17)
        Me.rbHEX.TabIndex = 24
        Me.rbHEX.Text = "HEX"
        Me.rbHEX.UseVisualStyleBackColor = True
        '
        'rbHSB
        '
        Me.rbHSB.AutoSize = True
        Me.rbHSB.Location = New System.Drawing.Point(19, 45)
        Me.rbHSB.Name = "rbHSB"
        Me.rbHSB.Size = New System.Drawing.Size(47, 17)
        Me.rbHSB.TabIndex = 25
        Me.rbHSB.Text = "HSB"
        Me.rbHSB.UseVisualStyleBackColor = True
        '
        'configForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(358, 324)
        Me.Controls.Add(Me.gbSensitivity)
        Me.Controls.Add(Me.gbCustom)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbLayout)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.gbDisplayValue)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "configForm"
        Me.Text = "Configurations"
        Me.gbDisplayValue.ResumeLayout(False)
        Me.gbDisplayValue.PerformLayout()
        Me.gbCustom.ResumeLayout(False)
        Me.gbCustom.PerformLayout()
        CType(Me.udRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udCols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udGap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udCellSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSensitivity.ResumeLayout(False)
        Me.gbSensitivity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents gbDisplayValue As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbCustom As System.Windows.Forms.GroupBox
    Friend WithEvents udRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents udCols As System.Windows.Forms.NumericUpDown
    Friend WithEvents udGap As System.Windows.Forms.NumericUpDown
    Friend WithEvents udCellSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents udC As System.Windows.Forms.NumericUpDown
    Friend WithEvents udL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gbSensitivity As System.Windows.Forms.GroupBox
    Friend WithEvents cbLayout As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbRGB As System.Windows.Forms.RadioButton
    Friend WithEvents rbCMYK As System.Windows.Forms.RadioButton
    Friend WithEvents rbHEX As System.Windows.Forms.RadioButton
    Friend WithEvents rbHSB As System.Windows.Forms.RadioButton
End Class
