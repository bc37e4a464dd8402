<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aboutForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(aboutForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbWebsite = New System.Windows.Forms.Label()
        Me.cmdFeedback = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Developed by Dorvevio Pte Ltd."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(21, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(227, 53)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "What do you think about GenoPalette? Did it work for you? What would you do diffe" & _
            "rently? You are welcome to share your opinion!"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbWebsite
        '
        Me.lbWebsite.AutoSize = True
        Me.lbWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbWebsite.Location = New System.Drawing.Point(33, 132)
        Me.lbWebsite.Name = "lbWebsite"
        Me.lbWebsite.Size = New System.Drawing.Size(215, 13)
        Me.lbWebsite.TabIndex = 2
        Me.lbWebsite.Text = "Visit us at http://www.palettemaker.example/color/"
        '
        'cmdFeedback
        '
        Me.cmdFeedback.Location = New System.Drawing.Point(84, 98)
        Me.cmdFeedback.Name = "cmdFeedback"
        Me.cmdFeedback.Size = New System.Drawing.Size(92, 22)
        Me.cmdFeedback.TabIndex = 3
        Me.cmdFeedback.Text = "Feedback"
        Me.cmdFeedback.UseVisualStyleBackColor = True
        '
        'aboutForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(268, 154)
        Me.Controls.Add(Me.cmdFeedback)
        Me.Controls.Add(Me.lbWebsite)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "aboutForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About GenoPalette"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbWebsite As System.Windows.Forms.Label
    Friend WithEvents cmdFeedback As System.Windows.Forms.Button
#End Region
End Class
