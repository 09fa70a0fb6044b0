<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutSoft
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
      Me.components = New System.ComponentModel.Container
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutSoft))
      Me.cmdOK = New System.Windows.Forms.Button
      Me.lblProduct = New System.Windows.Forms.Label
      Me.lblVersion = New System.Windows.Forms.Label
      Me.lblDesc = New System.Windows.Forms.Label
      Me.Label4 = New System.Windows.Forms.Label
      Me.Label5 = New System.Windows.Forms.Label
      Me.picLogo = New System.Windows.Forms.PictureBox
      Me.picFlat = New System.Windows.Forms.PictureBox
      Me.lblEdition = New System.Windows.Forms.Label
      Me.lblSQLTrans = New System.Windows.Forms.Label
      Me.GroupBox1 = New System.Windows.Forms.GroupBox
      Me.lblEmail = New System.Windows.Forms.Label
      Me.Label3 = New System.Windows.Forms.Label
      Me.lblSite = New System.Windows.Forms.Label
      Me.lblWebsite = New System.Windows.Forms.Label
      Me.Label1 = New System.Windows.Forms.Label
      Me.lblSQLUsage = New System.Windows.Forms.Label
      Me.tmrLic = New System.Windows.Forms.Timer(Me.components)
      CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.picFlat, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.GroupBox1.SuspendLayout()
      Me.SuspendLayout()
      '
      'cmdOK
      '
      Me.cmdOK.Location = New System.Drawing.Point(9, 319)
      Me.cmdOK.Name = "cmdOK"
      Me.cmdOK.Size = New System.Drawing.Size(76, 27)
      Me.cmdOK.TabIndex = 0
      Me.cmdOK.Text = "&OK"
      Me.cmdOK.UseVisualStyleBackColor = True
      '
      'lblProduct
      '
      Me.lblProduct.AutoSize = True
      Me.lblProduct.Font = New System.Drawing.Font("MS PGothic", 20.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblProduct.Location = New System.Drawing.Point(15, 8)
      Me.lblProduct.Name = "lblProduct"
      Me.lblProduct.Size = New System.Drawing.Size(161, 27)
      Me.lblProduct.TabIndex = 1
      Me.lblProduct.Text = "RalsaLia"
      '
      'lblVersion
      '
      Me.lblVersion.AutoSize = True
      Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblVersion.Location = New System.Drawing.Point(177, 17)
      Me.lblVersion.Name = "lblVersion"
      Me.lblVersion.Size = New System.Drawing.Size(28, 15)
      Me.lblVersion.TabIndex = 2
      Me.lblVersion.Text = "000"
      '
      'lblDesc
      '
      Me.lblDesc.AutoSize = True
      Me.lblDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblDesc.Location = New System.Drawing.Point(20, 42)
      Me.lblDesc.Name = "lblDesc"
      Me.lblDesc.Size = New System.Drawing.Size(186, 32)
      Me.lblDesc.TabIndex = 3
      Me.lblDesc.Text = "The CSV file to SQL database" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "conversion software."
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label4.Location = New System.Drawing.Point(8, 286)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(312, 16)
      Me.Label4.TabIndex = 9
      Me.Label4.Text = "Copyright © Northwind Tools 2008- 2015. All rights reserved."
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label5.Location = New System.Drawing.Point(254, 336)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(128, 15)
      Me.Label5.TabIndex = 10
      Me.Label5.Text = "This is a free software."
      '
      'picLogo
      '
      Me.picLogo.Cursor = System.Windows.Forms.Cursors.Hand
      Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
      Me.picLogo.Location = New System.Drawing.Point(282, 13)
      Me.picLogo.Name = "picLogo"
      Me.picLogo.Size = New System.Drawing.Size(83, 78)
      Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
      Me.picLogo.TabIndex = 11
      Me.picLogo.TabStop = False
      '
      'picFlat
      '
      Me.picFlat.Cursor = System.Windows.Forms.Cursors.Arrow
      Me.picFlat.Image = CType(resources.GetObject("picFlat.Image"), System.Drawing.Image)
      Me.picFlat.Location = New System.Drawing.Point(257, 143)
      Me.picFlat.Name = "picFlat"
      Me.picFlat.Size = New System.Drawing.Size(125, 43)
      Me.picFlat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
      Me.picFlat.TabIndex = 12
      Me.picFlat.TabStop = False
      '
      'lblEdition
      '
      Me.lblEdition.AutoSize = True
      Me.lblEdition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblEdition.Location = New System.Drawing.Point(281, 101)
      Me.lblEdition.Name = "lblEdition"
      Me.lblEdition.Size = New System.Drawing.Size(28, 16)
      Me.lblEdition.TabIndex = 13
      Me.lblEdition.Text = "....."
      '
      'lblSQLTrans
      '
      Me.lblSQLTrans.AutoSize = True
      Me.lblSQLTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblSQLTrans.Location = New System.Drawing.Point(20, 88)
      Me.lblSQLTrans.Name = "lblSQLTrans"
      Me.lblSQLTrans.Size = New System.Drawing.Size(72, 16)
      Me.lblSQLTrans.TabIndex = 14
      Me.lblSQLTrans.Text = "Trans : 0."
      '
      'GroupBox1
      '
      Me.GroupBox1.Controls.Add(Me.lblEmail)
      Me.GroupBox1.Controls.Add(Me.Label3)
      Me.GroupBox1.Controls.Add(Me.lblSite)
      Me.GroupBox1.Controls.Add(Me.lblWebsite)
      Me.GroupBox1.Controls.Add(Me.Label1)
      Me.GroupBox1.Location = New System.Drawing.Point(9, 137)
      Me.GroupBox1.Name = "GroupBox1"
      Me.GroupBox1.Size = New System.Drawing.Size(244, 124)
      Me.GroupBox1.TabIndex = 15
      Me.GroupBox1.TabStop = False
      '
      'lblEmail
      '
      Me.lblEmail.AutoSize = True
      Me.lblEmail.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblEmail.ForeColor = System.Drawing.Color.Blue
      Me.lblEmail.Location = New System.Drawing.Point(59, 85)
      Me.lblEmail.Name = "lblEmail"
      Me.lblEmail.Size = New System.Drawing.Size(153, 15)
      Me.lblEmail.TabIndex = 10
      Me.lblEmail.Text = "support@northwindtools.example"
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label3.Location = New System.Drawing.Point(12, 85)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(45, 15)
      Me.Label3.TabIndex = 9
      Me.Label3.Text = "Email :"
      '
      'lblSite
      '
      Me.lblSite.AutoSize = True
      Me.lblSite.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.lblSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblSite.ForeColor = System.Drawing.Color.Blue
      Me.lblSite.Location = New System.Drawing.Point(67, 55)
      Me.lblSite.Name = "lblSite"
      Me.lblSite.Size = New System.Drawing.Size(172, 15)
      Me.lblSite.TabIndex = 8
      Me.lblSite.Text = "http://www.northwindtools.example"
      '
      'lblWebsite
      '
      Me.lblWebsite.AutoSize = True
      Me.lblWebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblWebsite.Location = New System.Drawing.Point(10, 55)
      Me.lblWebsite.Name = "lblWebsite"
      Me.lblWebsite.Size = New System.Drawing.Size(60, 15)
      Me.lblWebsite.TabIndex = 7
      Me.lblWebsite.Text = "Website : "
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Location = New System.Drawing.Point(12, 22)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(203, 15)
      Me.Label1.TabIndex = 5
      Me.Label1.Text = "Authors: Northwind Tools && Harbor associates."
      '
      'lblSQLUsage
      '
      Me.lblSQLUsage.AutoSize = True
      Me.lblSQLUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblSQLUsage.Location = New System.Drawing.Point(21, 113)
      Me.lblSQLUsage.Name = "lblSQLUsage"
      Me.lblSQLUsage.Size = New System.Drawing.Size(72, 16)
      Me.lblSQLUsage.TabIndex = 16
      Me.lblSQLUsage.Text = "Trans : 0."
      '
      'tmrLic
      '
      Me.tmrLic.Interval = 2000
      '
      'AboutSoft
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
      Me.ClientSize = New System.Drawing.Size(385, 355)
      Me.Controls.Add(Me.lblSQLUsage)
      Me.Controls.Add(Me.GroupBox1)
      Me.Controls.Add(Me.lblSQLTrans)
      Me.Controls.Add(Me.lblEdition)
      Me.Controls.Add(Me.picFlat)
      Me.Controls.Add(Me.picLogo)
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.lblDesc)
      Me.Controls.Add(Me.lblVersion)
      Me.Controls.Add(Me.lblProduct)
      Me.Controls.Add(Me.cmdOK)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "AboutSoft"
      Me.Padding = New System.Windows.Forms.Padding(9)
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "RalsaLia Information"
      Me.TopMost = True
      CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.picFlat, System.ComponentModel.ISupportInitialize).EndInit()
      Me.GroupBox1.ResumeLayout(False)
      Me.GroupBox1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents cmdOK As System.Windows.Forms.Button
   Friend WithEvents lblProduct As System.Windows.Forms.Label
   Friend WithEvents lblVersion As System.Windows.Forms.Label
   Friend WithEvents lblDesc As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents picLogo As System.Windows.Forms.PictureBox
   Friend WithEvents picFlat As System.Windows.Forms.PictureBox
   Friend WithEvents lblEdition As System.Windows.Forms.Label
   Friend WithEvents lblSQLTrans As System.Windows.Forms.Label
   Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents lblEmail As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents lblSite As System.Windows.Forms.Label
   Friend WithEvents lblWebsite As System.Windows.Forms.Label
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents lblSQLUsage As System.Windows.Forms.Label
   Friend WithEvents tmrLic As System.Windows.Forms.Timer
End Class
