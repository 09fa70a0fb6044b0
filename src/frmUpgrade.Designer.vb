<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpgrade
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpgrade))
		Me.picLogo = New System.Windows.Forms.PictureBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblVersion = New System.Windows.Forms.Label
		Me.cmdUpgrade = New System.Windows.Forms.Button
		Me.grpUpgradeBox = New System.Windows.Forms.GroupBox
		Me.txtUpgradeCode = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblIDCode = New System.Windows.Forms.Label
		Me.lblUpgardeSoftId = New System.Windows.Forms.Label
		Me.cmdClose = New System.Windows.Forms.Button
		Me.lblNote = New System.Windows.Forms.Label
		Me.lblNote2 = New System.Windows.Forms.Label
		Me.cmdEmailId = New System.Windows.Forms.Button
		CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpUpgradeBox.SuspendLayout()
		Me.SuspendLayout()
		'
		'picLogo
		'
		Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
		Me.picLogo.Location = New System.Drawing.Point(12, 12)
		Me.picLogo.Name = "picLogo"
		Me.picLogo.Size = New System.Drawing.Size(117, 46)
		Me.picLogo.TabIndex = 2
		Me.picLogo.TabStop = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(136, 38)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(134, 17)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = "(Lite Edition)"
		'
		'lblVersion
		'
		Me.lblVersion.AutoSize = True
		Me.lblVersion.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVersion.Location = New System.Drawing.Point(138, 16)
		Me.lblVersion.Name = "lblVersion"
		Me.lblVersion.Size = New System.Drawing.Size(138, 18)
		Me.lblVersion.TabIndex = 4
		Me.lblVersion.Text = "Flatadata SQL"
		'
		'cmdUpgrade
		'
		Me.cmdUpgrade.Location = New System.Drawing.Point(81, 224)
		Me.cmdUpgrade.Name = "cmdUpgrade"
		Me.cmdUpgrade.Size = New System.Drawing.Size(99, 30)
		Me.cmdUpgrade.TabIndex = 9
		Me.cmdUpgrade.Text = "&Upgrade"
		Me.cmdUpgrade.UseVisualStyleBackColor = True
		'
		'grpUpgradeBox
		'
		Me.grpUpgradeBox.Controls.Add(Me.txtUpgradeCode)
		Me.grpUpgradeBox.Controls.Add(Me.Label3)
		Me.grpUpgradeBox.Controls.Add(Me.lblIDCode)
		Me.grpUpgradeBox.Controls.Add(Me.lblUpgardeSoftId)
		Me.grpUpgradeBox.Location = New System.Drawing.Point(12, 77)
		Me.grpUpgradeBox.Name = "grpUpgradeBox"
		Me.grpUpgradeBox.Size = New System.Drawing.Size(374, 124)
		Me.grpUpgradeBox.TabIndex = 11
		Me.grpUpgradeBox.TabStop = False
		'
		'txtUpgradeCode
		'
		Me.txtUpgradeCode.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtUpgradeCode.Location = New System.Drawing.Point(134, 59)
		Me.txtUpgradeCode.Name = "txtUpgradeCode"
		Me.txtUpgradeCode.Size = New System.Drawing.Size(217, 22)
		Me.txtUpgradeCode.TabIndex = 14
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(9, 61)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(120, 16)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "Upgrade code :"
		'
		'lblIDCode
		'
		Me.lblIDCode.AutoSize = True
		Me.lblIDCode.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIDCode.ForeColor = System.Drawing.Color.Blue
		Me.lblIDCode.Location = New System.Drawing.Point(119, 26)
		Me.lblIDCode.Name = "lblIDCode"
		Me.lblIDCode.Size = New System.Drawing.Size(40, 16)
		Me.lblIDCode.TabIndex = 12
		Me.lblIDCode.Text = "0000"
		'
		'lblUpgardeSoftId
		'
		Me.lblUpgardeSoftId.AutoSize = True
		Me.lblUpgardeSoftId.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblUpgardeSoftId.Location = New System.Drawing.Point(9, 25)
		Me.lblUpgardeSoftId.Name = "lblUpgardeSoftId"
		Me.lblUpgardeSoftId.Size = New System.Drawing.Size(112, 16)
		Me.lblUpgardeSoftId.TabIndex = 11
		Me.lblUpgardeSoftId.Text = "Software ID :"
		'
		'cmdClose
		'
		Me.cmdClose.Location = New System.Drawing.Point(221, 223)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(99, 30)
		Me.cmdClose.TabIndex = 12
		Me.cmdClose.Text = "&Close"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'lblNote
		'
		Me.lblNote.AutoSize = True
		Me.lblNote.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNote.Location = New System.Drawing.Point(125, 294)
		Me.lblNote.Name = "lblNote"
		Me.lblNote.Size = New System.Drawing.Size(273, 15)
		Me.lblNote.TabIndex = 13
		Me.lblNote.Text = "Send ""Software ID"" to Brightline Software"
		'
		'lblNote2
		'
		Me.lblNote2.AutoSize = True
		Me.lblNote2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNote2.Location = New System.Drawing.Point(125, 312)
		Me.lblNote2.Name = "lblNote2"
		Me.lblNote2.Size = New System.Drawing.Size(217, 15)
		Me.lblNote2.TabIndex = 14
		Me.lblNote2.Text = "to generate your upgrade code."
		'
		'cmdEmailId
		'
		Me.cmdEmailId.Location = New System.Drawing.Point(10, 295)
		Me.cmdEmailId.Name = "cmdEmailId"
		Me.cmdEmailId.Size = New System.Drawing.Size(106, 30)
		Me.cmdEmailId.TabIndex = 15
		Me.cmdEmailId.Text = "Email Software ID"
		Me.cmdEmailId.UseVisualStyleBackColor = True
		'
		'frmUpgrade
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(401, 345)
		Me.Controls.Add(Me.cmdEmailId)
		Me.Controls.Add(Me.lblNote2)
		Me.Controls.Add(Me.lblNote)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.grpUpgradeBox)
		Me.Controls.Add(Me.cmdUpgrade)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lblVersion)
		Me.Controls.Add(Me.picLogo)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmUpgrade"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Privinor SQL - Upgrade your software."
		CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpUpgradeBox.ResumeLayout(False)
		Me.grpUpgradeBox.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents picLogo As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents lblVersion As System.Windows.Forms.Label
	Friend WithEvents cmdUpgrade As System.Windows.Forms.Button
	Friend WithEvents grpUpgradeBox As System.Windows.Forms.GroupBox
	Friend WithEvents txtUpgradeCode As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents lblIDCode As System.Windows.Forms.Label
	Friend WithEvents lblUpgardeSoftId As System.Windows.Forms.Label
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents lblNote As System.Windows.Forms.Label
	Friend WithEvents lblNote2 As System.Windows.Forms.Label
	Friend WithEvents cmdEmailId As System.Windows.Forms.Button
End Class
