<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.tbSetting = New System.Windows.Forms.TabControl
        Me.tbSettingDatabase = New System.Windows.Forms.TabPage
        Me.cmdColCreate = New System.Windows.Forms.Button
        Me.chkTblCreate = New System.Windows.Forms.CheckBox
        Me.chkDBCreate = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTblCol = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDBtable = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDBpath = New System.Windows.Forms.TextBox
        Me.tbSQLServer = New System.Windows.Forms.TabPage
        Me.cmdtestDB = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSQLPassword = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSQLUser = New System.Windows.Forms.TextBox
        Me.grpSQLtype = New System.Windows.Forms.GroupBox
        Me.rdSQLExpress = New System.Windows.Forms.RadioButton
        Me.rdMSSQL = New System.Windows.Forms.RadioButton
        Me.rdMySQL = New System.Windows.Forms.RadioButton
        Me.lblSQLServerType = New System.Windows.Forms.Label
        Me.txtSQLName = New System.Windows.Forms.TextBox
        Me.tbSettingOperate = New System.Windows.Forms.TabPage
        Me.cmdBackupBrowser = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtBackupFolder = New System.Windows.Forms.TextBox
        Me.cmdCSVBrowser = New System.Windows.Forms.Button
        Me.rdMove = New System.Windows.Forms.RadioButton
        Me.rdDelete = New System.Windows.Forms.RadioButton
        Me.rdCopy = New System.Windows.Forms.RadioButton
        Me.rdNothing = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtCSVpath = New System.Windows.Forms.TextBox
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.dial_DB = New System.Windows.Forms.OpenFileDialog
        Me.fldBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.tbSetting.SuspendLayout()
        Me.tbSettingDatabase.SuspendLayout()
        Me.tbSQLServer.SuspendLayout()
        Me.grpSQLtype.SuspendLayout()
        Me.tbSettingOperate.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbSetting
        '
        Me.tbSetting.Controls.Add(Me.tbSettingDatabase)
        Me.tbSetting.Controls.Add(Me.tbSQLServer)
        Me.tbSetting.Controls.Add(Me.tbSettingOperate)
        Me.tbSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSetting.Location = New System.Drawing.Point(4, 7)
        Me.tbSetting.Name = "tbSetting"
        Me.tbSetting.SelectedIndex = 0
        Me.tbSetting.Size = New System.Drawing.Size(447, 277)
        Me.tbSetting.TabIndex = 0
        '
        'tbSettingDatabase
        '
        Me.tbSettingDatabase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbSettingDatabase.Controls.Add(Me.cmdColCreate)
        Me.tbSettingDatabase.Controls.Add(Me.chkTblCreate)
        Me.tbSettingDatabase.Controls.Add(Me.chkDBCreate)
        Me.tbSettingDatabase.Controls.Add(Me.Label4)
        Me.tbSettingDatabase.Controls.Add(Me.txtTblCol)
        Me.tbSettingDatabase.Controls.Add(Me.Label3)
        Me.tbSettingDatabase.Controls.Add(Me.txtDBtable)
        Me.tbSettingDatabase.Controls.Add(Me.Label1)
        Me.tbSettingDatabase.Controls.Add(Me.txtDBpath)
        Me.tbSettingDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSettingDatabase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSettingDatabase.Location = New System.Drawing.Point(4, 25)
        Me.tbSettingDatabase.Name = "tbSettingDatabase"
        Me.tbSettingDatabase.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettingDatabase.Size = New System.Drawing.Size(439, 248)
        Me.tbSettingDatabase.TabIndex = 0
        Me.tbSettingDatabase.Text = "Database & table"
        Me.tbSettingDatabase.UseVisualStyleBackColor = True
        '
        'cmdColCreate
        '
        Me.cmdColCreate.Enabled = False
        Me.cmdColCreate.Location = New System.Drawing.Point(120, 129)
        Me.cmdColCreate.Name = "cmdColCreate"
        Me.cmdColCreate.Size = New System.Drawing.Size(97, 25)
        Me.cmdColCreate.TabIndex = 12
        Me.cmdColCreate.Text = "Add Column"
        Me.cmdColCreate.UseVisualStyleBackColor = True
        '
        'chkTblCreate
        '
        Me.chkTblCreate.AutoSize = True
        Me.chkTblCreate.Location = New System.Drawing.Point(7, 216)
        Me.chkTblCreate.Name = "chkTblCreate"
        Me.chkTblCreate.Size = New System.Drawing.Size(141, 20)
        Me.chkTblCreate.TabIndex = 9
        Me.chkTblCreate.Text = "Use table columns."
        Me.chkTblCreate.UseVisualStyleBackColor = True
        Me.chkTblCreate.Visible = False
        '
        'chkDBCreate
        '
        Me.chkDBCreate.AutoSize = True
        Me.chkDBCreate.Location = New System.Drawing.Point(7, 190)
        Me.chkDBCreate.Name = "chkDBCreate"
        Me.chkDBCreate.Size = New System.Drawing.Size(279, 20)
        Me.chkDBCreate.TabIndex = 8
        Me.chkDBCreate.Text = "Create database and table if not available." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkDBCreate.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Table columns :"
        '
        'txtTblCol
        '
        Me.txtTblCol.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtTblCol.Location = New System.Drawing.Point(120, 91)
        Me.txtTblCol.Multiline = True
        Me.txtTblCol.Name = "txtTblCol"
        Me.txtTblCol.ReadOnly = True
        Me.txtTblCol.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtTblCol.Size = New System.Drawing.Size(300, 22)
        Me.txtTblCol.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "SQL Table :"
        '
        'txtDBtable
        '
        Me.txtDBtable.Location = New System.Drawing.Point(120, 56)
        Me.txtDBtable.Name = "txtDBtable"
        Me.txtDBtable.Size = New System.Drawing.Size(232, 22)
        Me.txtDBtable.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SQL database  :"
        '
        'txtDBpath
        '
        Me.txtDBpath.Location = New System.Drawing.Point(120, 20)
        Me.txtDBpath.Name = "txtDBpath"
        Me.txtDBpath.Size = New System.Drawing.Size(232, 22)
        Me.txtDBpath.TabIndex = 0
        '
        'tbSQLServer
        '
        Me.tbSQLServer.Controls.Add(Me.cmdtestDB)
        Me.tbSQLServer.Controls.Add(Me.Label8)
        Me.tbSQLServer.Controls.Add(Me.txtSQLPassword)
        Me.tbSQLServer.Controls.Add(Me.Label2)
        Me.tbSQLServer.Controls.Add(Me.txtSQLUser)
        Me.tbSQLServer.Controls.Add(Me.grpSQLtype)
        Me.tbSQLServer.Controls.Add(Me.lblSQLServerType)
        Me.tbSQLServer.Controls.Add(Me.txtSQLName)
        Me.tbSQLServer.Location = New System.Drawing.Point(4, 25)
        Me.tbSQLServer.Name = "tbSQLServer"
        Me.tbSQLServer.Size = New System.Drawing.Size(439, 248)
        Me.tbSQLServer.TabIndex = 2
        Me.tbSQLServer.Text = "SQL server"
        Me.tbSQLServer.UseVisualStyleBackColor = True
        '
        'cmdtestDB
        '
        Me.cmdtestDB.Location = New System.Drawing.Point(305, 151)
        Me.cmdtestDB.Name = "cmdtestDB"
        Me.cmdtestDB.Size = New System.Drawing.Size(123, 25)
        Me.cmdtestDB.TabIndex = 3
        Me.cmdtestDB.Text = "&Test connection"
        Me.cmdtestDB.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Password  :"
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Location = New System.Drawing.Point(103, 82)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Size = New System.Drawing.Size(232, 22)
        Me.txtSQLPassword.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "User  :"
        '
        'txtSQLUser
        '
        Me.txtSQLUser.Location = New System.Drawing.Point(103, 47)
        Me.txtSQLUser.Name = "txtSQLUser"
        Me.txtSQLUser.Size = New System.Drawing.Size(232, 22)
        Me.txtSQLUser.TabIndex = 5
        '
        'grpSQLtype
        '
        Me.grpSQLtype.Controls.Add(Me.rdSQLExpress)
        Me.grpSQLtype.Controls.Add(Me.rdMSSQL)
        Me.grpSQLtype.Controls.Add(Me.rdMySQL)
        Me.grpSQLtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSQLtype.Location = New System.Drawing.Point(10, 127)
        Me.grpSQLtype.Name = "grpSQLtype"
        Me.grpSQLtype.Size = New System.Drawing.Size(276, 105)
        Me.grpSQLtype.TabIndex = 4
        Me.grpSQLtype.TabStop = False
        Me.grpSQLtype.Text = "SQL server type"
        '
        'rdSQLExpress
        '
        Me.rdSQLExpress.AutoSize = True
        Me.rdSQLExpress.Location = New System.Drawing.Point(141, 24)
        Me.rdSQLExpress.Name = "rdSQLExpress"
        Me.rdSQLExpress.Size = New System.Drawing.Size(96, 19)
        Me.rdSQLExpress.TabIndex = 2
        Me.rdSQLExpress.TabStop = True
        Me.rdSQLExpress.Text = "SQL Express"
        Me.rdSQLExpress.UseVisualStyleBackColor = True
        '
        'rdMSSQL
        '
        Me.rdMSSQL.AutoSize = True
        Me.rdMSSQL.Location = New System.Drawing.Point(25, 59)
        Me.rdMSSQL.Name = "rdMSSQL"
        Me.rdMSSQL.Size = New System.Drawing.Size(71, 19)
        Me.rdMSSQL.TabIndex = 1
        Me.rdMSSQL.TabStop = True
        Me.rdMSSQL.Text = "MS SQL"
        Me.rdMSSQL.UseVisualStyleBackColor = True
        '
        'rdMySQL
        '
        Me.rdMySQL.AutoSize = True
        Me.rdMySQL.Enabled = False
        Me.rdMySQL.Location = New System.Drawing.Point(25, 24)
        Me.rdMySQL.Name = "rdMySQL"
        Me.rdMySQL.Size = New System.Drawing.Size(67, 19)
        Me.rdMySQL.TabIndex = 0
        Me.rdMySQL.TabStop = True
        Me.rdMySQL.Text = "MYSQL"
        Me.rdMySQL.UseVisualStyleBackColor = True
        '
        'lblSQLServerType
        '
        Me.lblSQLServerType.AutoSize = True
        Me.lblSQLServerType.Location = New System.Drawing.Point(24, 16)
        Me.lblSQLServerType.Name = "lblSQLServerType"
        Me.lblSQLServerType.Size = New System.Drawing.Size(57, 16)
        Me.lblSQLServerType.TabIndex = 3
        Me.lblSQLServerType.Text = "Server  :"
        '
        'txtSQLName
        '
        Me.txtSQLName.Location = New System.Drawing.Point(103, 13)
        Me.txtSQLName.Name = "txtSQLName"
        Me.txtSQLName.Size = New System.Drawing.Size(232, 22)
        Me.txtSQLName.TabIndex = 2
        '
        'tbSettingOperate
        '
        Me.tbSettingOperate.Controls.Add(Me.cmdBackupBrowser)
        Me.tbSettingOperate.Controls.Add(Me.Label7)
        Me.tbSettingOperate.Controls.Add(Me.txtBackupFolder)
        Me.tbSettingOperate.Controls.Add(Me.cmdCSVBrowser)
        Me.tbSettingOperate.Controls.Add(Me.rdMove)
        Me.tbSettingOperate.Controls.Add(Me.rdDelete)
        Me.tbSettingOperate.Controls.Add(Me.rdCopy)
        Me.tbSettingOperate.Controls.Add(Me.rdNothing)
        Me.tbSettingOperate.Controls.Add(Me.Label6)
        Me.tbSettingOperate.Controls.Add(Me.Label5)
        Me.tbSettingOperate.Controls.Add(Me.txtCSVpath)
        Me.tbSettingOperate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSettingOperate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSettingOperate.Location = New System.Drawing.Point(4, 25)
        Me.tbSettingOperate.Name = "tbSettingOperate"
        Me.tbSettingOperate.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettingOperate.Size = New System.Drawing.Size(439, 248)
        Me.tbSettingOperate.TabIndex = 1
        Me.tbSettingOperate.Text = "CSV setting"
        Me.tbSettingOperate.UseVisualStyleBackColor = True
        '
        'cmdBackupBrowser
        '
        Me.cmdBackupBrowser.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackupBrowser.Location = New System.Drawing.Point(396, 185)
        Me.cmdBackupBrowser.Name = "cmdBackupBrowser"
        Me.cmdBackupBrowser.Size = New System.Drawing.Size(29, 25)
        Me.cmdBackupBrowser.TabIndex = 12
        Me.cmdBackupBrowser.Text = "..."
        Me.cmdBackupBrowser.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Backup folder :"
        '
        'txtBackupFolder
        '
        Me.txtBackupFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBackupFolder.Location = New System.Drawing.Point(112, 187)
        Me.txtBackupFolder.Name = "txtBackupFolder"
        Me.txtBackupFolder.Size = New System.Drawing.Size(275, 22)
        Me.txtBackupFolder.TabIndex = 10
        '
        'cmdCSVBrowser
        '
        Me.cmdCSVBrowser.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCSVBrowser.Location = New System.Drawing.Point(396, 148)
        Me.cmdCSVBrowser.Name = "cmdCSVBrowser"
        Me.cmdCSVBrowser.Size = New System.Drawing.Size(29, 25)
        Me.cmdCSVBrowser.TabIndex = 9
        Me.cmdCSVBrowser.Text = "..."
        Me.cmdCSVBrowser.UseVisualStyleBackColor = True
        '
        'rdMove
        '
        Me.rdMove.AutoSize = True
        Me.rdMove.Checked = True
        Me.rdMove.Location = New System.Drawing.Point(54, 45)
        Me.rdMove.Name = "rdMove"
        Me.rdMove.Size = New System.Drawing.Size(212, 20)
        Me.rdMove.TabIndex = 8
        Me.rdMove.TabStop = True
        Me.rdMove.Text = "Move CSV file to backup folder."
        Me.rdMove.UseVisualStyleBackColor = True
        '
        'rdDelete
        '
        Me.rdDelete.AutoSize = True
        Me.rdDelete.Location = New System.Drawing.Point(54, 67)
        Me.rdDelete.Name = "rdDelete"
        Me.rdDelete.Size = New System.Drawing.Size(119, 20)
        Me.rdDelete.TabIndex = 7
        Me.rdDelete.Text = "Delete CSV file."
        Me.rdDelete.UseVisualStyleBackColor = True
        '
        'rdCopy
        '
        Me.rdCopy.AutoSize = True
        Me.rdCopy.Location = New System.Drawing.Point(54, 111)
        Me.rdCopy.Name = "rdCopy"
        Me.rdCopy.Size = New System.Drawing.Size(210, 20)
        Me.rdCopy.TabIndex = 6
        Me.rdCopy.Text = "Copy CSV file to backup folder."
        Me.rdCopy.UseVisualStyleBackColor = True
        Me.rdCopy.Visible = False
        '
        'rdNothing
        '
        Me.rdNothing.AutoSize = True
        Me.rdNothing.Location = New System.Drawing.Point(54, 90)
        Me.rdNothing.Name = "rdNothing"
        Me.rdNothing.Size = New System.Drawing.Size(160, 20)
        Me.rdNothing.TabIndex = 5
        Me.rdNothing.Text = "Do nothing  to CSV file."
        Me.rdNothing.UseVisualStyleBackColor = True
        Me.rdNothing.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "After exporting CSV file to database :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "CSV file path :"
        '
        'txtCSVpath
        '
        Me.txtCSVpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCSVpath.Location = New System.Drawing.Point(112, 150)
        Me.txtCSVpath.Name = "txtCSVpath"
        Me.txtCSVpath.Size = New System.Drawing.Size(275, 22)
        Me.txtCSVpath.TabIndex = 2
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(17, 299)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(88, 25)
        Me.cmdApply.TabIndex = 1
        Me.cmdApply.Text = "&Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(127, 299)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 339)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.tbSetting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSetting"
        Me.Text = "RalsaLia - Configuration"
        Me.tbSetting.ResumeLayout(False)
        Me.tbSettingDatabase.ResumeLayout(False)
        Me.tbSettingDatabase.PerformLayout()
        Me.tbSQLServer.ResumeLayout(False)
        Me.tbSQLServer.PerformLayout()
        Me.grpSQLtype.ResumeLayout(False)
        Me.grpSQLtype.PerformLayout()
        Me.tbSettingOperate.ResumeLayout(False)
        Me.tbSettingOperate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbSetting As System.Windows.Forms.TabControl
    Friend WithEvents tbSettingOperate As System.Windows.Forms.TabPage
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCSVpath As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rdNothing As System.Windows.Forms.RadioButton
    Friend WithEvents rdDelete As System.Windows.Forms.RadioButton
    Friend WithEvents rdCopy As System.Windows.Forms.RadioButton
    Friend WithEvents rdMove As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCSVBrowser As System.Windows.Forms.Button
    Friend WithEvents cmdBackupBrowser As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBackupFolder As System.Windows.Forms.TextBox
    Friend WithEvents dial_DB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fldBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tbSQLServer As System.Windows.Forms.TabPage
    Friend WithEvents lblSQLServerType As System.Windows.Forms.Label
    Friend WithEvents txtSQLName As System.Windows.Forms.TextBox
    Friend WithEvents grpSQLtype As System.Windows.Forms.GroupBox
    Friend WithEvents rdSQLExpress As System.Windows.Forms.RadioButton
    Friend WithEvents rdMSSQL As System.Windows.Forms.RadioButton
    Friend WithEvents rdMySQL As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSQLUser As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdtestDB As System.Windows.Forms.Button
    Friend WithEvents tbSettingDatabase As System.Windows.Forms.TabPage
    Friend WithEvents chkTblCreate As System.Windows.Forms.CheckBox
    Friend WithEvents chkDBCreate As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTblCol As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDBtable As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDBpath As System.Windows.Forms.TextBox
    Friend WithEvents cmdColCreate As System.Windows.Forms.Button

End Class
