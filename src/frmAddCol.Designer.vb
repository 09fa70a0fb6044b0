<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCol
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddCol))
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.lblColName = New System.Windows.Forms.Label()
        Me.txtColName = New System.Windows.Forms.TextBox()
        Me.lblColType = New System.Windows.Forms.Label()
        Me.cmbDataType = New System.Windows.Forms.ComboBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.lstColAdd = New System.Windows.Forms.ListBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.chkNull = New System.Windows.Forms.CheckBox()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(338, 342)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(70, 28)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "Cancel"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'lblColName
        '
        Me.lblColName.AutoSize = True
        Me.lblColName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColName.Location = New System.Drawing.Point(14, 15)
        Me.lblColName.Name = "lblColName"
        Me.lblColName.Size = New System.Drawing.Size(93, 16)
        Me.lblColName.TabIndex = 1
        Me.lblColName.Text = "Column Name"
        '
        'txtColName
        '
        Me.txtColName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColName.Location = New System.Drawing.Point(113, 13)
        Me.txtColName.Name = "txtColName"
        Me.txtColName.Size = New System.Drawing.Size(237, 22)
        Me.txtColName.TabIndex = 2
        '
        'lblColType
        '
        Me.lblColType.AutoSize = True
        Me.lblColType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColType.Location = New System.Drawing.Point(14, 53)
        Me.lblColType.Name = "lblColType"
        Me.lblColType.Size = New System.Drawing.Size(66, 16)
        Me.lblColType.TabIndex = 3
        Me.lblColType.Text = "Data type"
        '
        'cmbDataType
        '
        Me.cmbDataType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDataType.FormattingEnabled = True
        Me.cmbDataType.Location = New System.Drawing.Point(113, 50)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(142, 24)
        Me.cmbDataType.TabIndex = 5
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Location = New System.Drawing.Point(9, 341)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(70, 29)
        Me.cmdAdd.TabIndex = 7
        Me.cmdAdd.Text = "&Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'lstColAdd
        '
        Me.lstColAdd.BackColor = System.Drawing.Color.White
        Me.lstColAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstColAdd.FormattingEnabled = True
        Me.lstColAdd.HorizontalScrollbar = True
        Me.lstColAdd.ItemHeight = 16
        Me.lstColAdd.Location = New System.Drawing.Point(9, 85)
        Me.lstColAdd.MultiColumn = True
        Me.lstColAdd.Name = "lstColAdd"
        Me.lstColAdd.ScrollAlwaysVisible = True
        Me.lstColAdd.Size = New System.Drawing.Size(341, 244)
        Me.lstColAdd.TabIndex = 8
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.Location = New System.Drawing.Point(86, 341)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(70, 29)
        Me.cmdDelete.TabIndex = 9
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.Location = New System.Drawing.Point(163, 342)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(70, 27)
        Me.cmdEdit.TabIndex = 10
        Me.cmdEdit.Text = "Edi&t"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'chkNull
        '
        Me.chkNull.AutoSize = True
        Me.chkNull.Location = New System.Drawing.Point(275, 54)
        Me.chkNull.Name = "chkNull"
        Me.chkNull.Size = New System.Drawing.Size(77, 17)
        Me.chkNull.TabIndex = 13
        Me.chkNull.Text = "Allow Nulls"
        Me.chkNull.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Enabled = False
        Me.cmdUp.Location = New System.Drawing.Point(359, 153)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(44, 29)
        Me.cmdUp.TabIndex = 14
        Me.cmdUp.Text = "Up"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Enabled = False
        Me.cmdDown.Location = New System.Drawing.Point(359, 194)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(44, 29)
        Me.cmdDown.TabIndex = 15
        Me.cmdDown.Text = "Down"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdApply
        '
        Me.cmdApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.Location = New System.Drawing.Point(261, 341)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(70, 28)
        Me.cmdApply.TabIndex = 16
        Me.cmdApply.Text = "Ok"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'frmAddCol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 381)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.chkNull)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.lstColAdd)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmbDataType)
        Me.Controls.Add(Me.lblColType)
        Me.Controls.Add(Me.txtColName)
        Me.Controls.Add(Me.lblColName)
        Me.Controls.Add(Me.cmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAddCol"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL table column"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblColName As System.Windows.Forms.Label
    Friend WithEvents txtColName As System.Windows.Forms.TextBox
    Friend WithEvents lblColType As System.Windows.Forms.Label
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lstColAdd As System.Windows.Forms.ListBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents chkNull As System.Windows.Forms.CheckBox
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
End Class
