<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLConverter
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLConverter))
        Me.tmrChkCSV = New System.Windows.Forms.Timer(Me.components)
        Me.n_Icon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.conMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSQLTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIco_ViewSQLTblCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIco_SQLConn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebsite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChkVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.TechnicalSupportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUserManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.LicenseAgreementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpgrade = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.conMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrChkCSV
        '
        Me.tmrChkCSV.Interval = 1000
        '
        'n_Icon
        '
        Me.n_Icon.ContextMenuStrip = Me.conMenu
        Me.n_Icon.Icon = CType(resources.GetObject("n_Icon.Icon"), System.Drawing.Icon)
        Me.n_Icon.Visible = True
        '
        'conMenu
        '
        Me.conMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStart, Me.mnuStop, Me.mnuRestart, Me.ToolStripSeparator1, Me.mnuConfiguration, Me.ToolStripSeparator8, Me.mnuSQLTool, Me.ToolStripSeparator5, Me.ShowInfoToolStripMenuItem, Me.ToolStripSeparator2, Me.mnuExit})
        Me.conMenu.Name = "conMenu"
        Me.conMenu.Size = New System.Drawing.Size(138, 182)
        Me.conMenu.Text = "Menu"
        '
        'mnuStart
        '
        Me.mnuStart.Enabled = False
        Me.mnuStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuStart.Image = CType(resources.GetObject("mnuStart.Image"), System.Drawing.Image)
        Me.mnuStart.Name = "mnuStart"
        Me.mnuStart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuStart.ShowShortcutKeys = False
        Me.mnuStart.Size = New System.Drawing.Size(137, 22)
        Me.mnuStart.Text = "Start"
        Me.mnuStart.ToolTipText = "Start data conversion"
        '
        'mnuStop
        '
        Me.mnuStop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuStop.Image = CType(resources.GetObject("mnuStop.Image"), System.Drawing.Image)
        Me.mnuStop.Name = "mnuStop"
        Me.mnuStop.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuStop.ShowShortcutKeys = False
        Me.mnuStop.Size = New System.Drawing.Size(137, 22)
        Me.mnuStop.Text = "Stop"
        Me.mnuStop.ToolTipText = "Stop data conversion..."
        '
        'mnuRestart
        '
        Me.mnuRestart.Enabled = False
        Me.mnuRestart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRestart.Image = CType(resources.GetObject("mnuRestart.Image"), System.Drawing.Image)
        Me.mnuRestart.Name = "mnuRestart"
        Me.mnuRestart.Size = New System.Drawing.Size(137, 22)
        Me.mnuRestart.Text = "Restart"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(134, 6)
        '
        'mnuConfiguration
        '
        Me.mnuConfiguration.Image = CType(resources.GetObject("mnuConfiguration.Image"), System.Drawing.Image)
        Me.mnuConfiguration.Name = "mnuConfiguration"
        Me.mnuConfiguration.ShortcutKeyDisplayString = ""
        Me.mnuConfiguration.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuConfiguration.ShowShortcutKeys = False
        Me.mnuConfiguration.Size = New System.Drawing.Size(137, 22)
        Me.mnuConfiguration.Text = "Configuration"
        Me.mnuConfiguration.ToolTipText = "Configure the operation and database"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(134, 6)
        '
        'mnuSQLTool
        '
        Me.mnuSQLTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIco_ViewSQLTblCol, Me.mnuIco_SQLConn})
        Me.mnuSQLTool.Name = "mnuSQLTool"
        Me.mnuSQLTool.Size = New System.Drawing.Size(137, 22)
        Me.mnuSQLTool.Text = "SQL Tools"
        '
        'mnuIco_ViewSQLTblCol
        '
        Me.mnuIco_ViewSQLTblCol.Name = "mnuIco_ViewSQLTblCol"
        Me.mnuIco_ViewSQLTblCol.Size = New System.Drawing.Size(228, 22)
        Me.mnuIco_ViewSQLTblCol.Text = "View SQL table columns"
        '
        'mnuIco_SQLConn
        '
        Me.mnuIco_SQLConn.Name = "mnuIco_SQLConn"
        Me.mnuIco_SQLConn.Size = New System.Drawing.Size(228, 22)
        Me.mnuIco_SQLConn.Text = "Check SQL database connection"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(134, 6)
        '
        'ShowInfoToolStripMenuItem
        '
        Me.ShowInfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWebsite, Me.mnuChkVersion, Me.TechnicalSupportsToolStripMenuItem, Me.ToolStripSeparator6, Me.mnuUserManual, Me.ToolStripSeparator3, Me.LicenseAgreementToolStripMenuItem, Me.ToolStripSeparator7, Me.mnuUpgrade, Me.ToolStripSeparator4, Me.mnuAbout})
        Me.ShowInfoToolStripMenuItem.Image = CType(resources.GetObject("ShowInfoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowInfoToolStripMenuItem.Name = "ShowInfoToolStripMenuItem"
        Me.ShowInfoToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.ShowInfoToolStripMenuItem.Text = "Privinor Info"
        '
        'mnuWebsite
        '
        Me.mnuWebsite.Name = "mnuWebsite"
        Me.mnuWebsite.Size = New System.Drawing.Size(187, 22)
        Me.mnuWebsite.Text = "Visit Developer Website"
        Me.mnuWebsite.ToolTipText = "Go to the Brightline website."
        '
        'mnuChkVersion
        '
        Me.mnuChkVersion.Name = "mnuChkVersion"
        Me.mnuChkVersion.Size = New System.Drawing.Size(187, 22)
        Me.mnuChkVersion.Text = "Check Latest Version"
        Me.mnuChkVersion.ToolTipText = "Get the latest software version."
        '
        'TechnicalSupportsToolStripMenuItem
        '
        Me.TechnicalSupportsToolStripMenuItem.Name = "TechnicalSupportsToolStripMenuItem"
        Me.TechnicalSupportsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.TechnicalSupportsToolStripMenuItem.Text = "Technical Supports"
        Me.TechnicalSupportsToolStripMenuItem.ToolTipText = "Email Brightline techniical support team."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(184, 6)
        '
        'mnuUserManual
        '
        Me.mnuUserManual.Name = "mnuUserManual"
        Me.mnuUserManual.Size = New System.Drawing.Size(187, 22)
        Me.mnuUserManual.Text = "User Manual"
        Me.mnuUserManual.ToolTipText = "Open Privinor user manual."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(184, 6)
        '
        'LicenseAgreementToolStripMenuItem
        '
        Me.LicenseAgreementToolStripMenuItem.Name = "LicenseAgreementToolStripMenuItem"
        Me.LicenseAgreementToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.LicenseAgreementToolStripMenuItem.Text = "License and Agreement"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(184, 6)
        '
        'mnuUpgrade
        '
        Me.mnuUpgrade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuUpgrade.Name = "mnuUpgrade"
        Me.mnuUpgrade.Size = New System.Drawing.Size(187, 22)
        Me.mnuUpgrade.Text = "Upgrade software"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(184, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = CType(resources.GetObject("mnuAbout.Image"), System.Drawing.Image)
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuAbout.ShowShortcutKeys = False
        Me.mnuAbout.Size = New System.Drawing.Size(187, 22)
        Me.mnuAbout.Text = "A&bout"
        Me.mnuAbout.ToolTipText = "View software information."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(134, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(137, 22)
        Me.mnuExit.Text = "E&xit"
        Me.mnuExit.ToolTipText = "Terminate Privinor "
        '
        'frmSQLConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(243, 144)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLConverter"
        Me.Text = "Privinor SQL Engine 1.90"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.conMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tmrChkCSV As System.Windows.Forms.Timer
    Friend WithEvents n_Icon As System.Windows.Forms.NotifyIcon
    Friend WithEvents conMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChkVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRestart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TechnicalSupportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSQLTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIco_ViewSQLTblCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIco_SQLConn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUpgrade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenseAgreementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator

End Class
