<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicAgree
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicAgree))
		Me.cmdClose = New System.Windows.Forms.Button
		Me.txtLic = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cmdClose
		'
		Me.cmdClose.Location = New System.Drawing.Point(459, 413)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(80, 26)
		Me.cmdClose.TabIndex = 0
		Me.cmdClose.Text = "&Close"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'txtLic
		'
		Me.txtLic.BackColor = System.Drawing.Color.White
		Me.txtLic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLic.Location = New System.Drawing.Point(2, 3)
		Me.txtLic.Multiline = True
		Me.txtLic.Name = "txtLic"
		Me.txtLic.ReadOnly = True
		Me.txtLic.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtLic.Size = New System.Drawing.Size(552, 388)
		Me.txtLic.TabIndex = 1
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(299, 429)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(147, 15)
		Me.Label3.TabIndex = 6
		Me.Label3.Text = "All rights reserved."
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(5, 429)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(294, 15)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "Copyright © Example Software Ltd. 2009 - 2015."
		'
		'frmLicAgree
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(556, 451)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtLic)
		Me.Controls.Add(Me.cmdClose)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmLicAgree"
		Me.Text = "License agreement"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents txtLic As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
