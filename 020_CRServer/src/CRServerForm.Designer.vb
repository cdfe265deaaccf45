Partial Class CRServerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CRServerForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpDashboard = New System.Windows.Forms.TabPage
        Me.lblStop = New System.Windows.Forms.Label
        Me.il = New System.Windows.Forms.ImageList(Me.components)
        Me.lblRun = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tpConfiguration = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtKeepXNumberOfVersions = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkUseVersioning = New System.Windows.Forms.CheckBox
        Me.chkAutoStart = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnDir = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtServerTimeout = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtCachePath = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuStartStop = New System.Windows.Forms.MenuItem
        Me.mnuProperties = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.btnClose = New System.Windows.Forms.MenuItem
        Me.tmrAutoStart = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tpDashboard.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpConfiguration.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpDashboard)
        Me.TabControl1.Controls.Add(Me.tpConfiguration)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(508, 245)
        Me.TabControl1.TabIndex = 0
        '
        'tpDashboard
        '
        Me.tpDashboard.BackColor = System.Drawing.Color.White
        Me.tpDashboard.Controls.Add(Me.lblStop)
        Me.tpDashboard.Controls.Add(Me.lblRun)
        Me.tpDashboard.Controls.Add(Me.PictureBox1)
        Me.tpDashboard.Location = New System.Drawing.Point(4, 22)
        Me.tpDashboard.Name = "tpDashboard"
        Me.tpDashboard.Size = New System.Drawing.Size(500, 219)
        Me.tpDashboard.TabIndex = 0
        Me.tpDashboard.Text = "Dashboard"
        '
        'lblStop
        '
        Me.lblStop.ImageIndex = 5
        Me.lblStop.ImageList = Me.il
        Me.lblStop.Location = New System.Drawing.Point(360, 56)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(128, 25)
        Me.lblStop.TabIndex = 25
        '
        'il
        '
        Me.il.ImageStream = CType(resources.GetObject("il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il.TransparentColor = System.Drawing.Color.Transparent
        Me.il.Images.SetKeyName(0, "")
        Me.il.Images.SetKeyName(1, "")
        Me.il.Images.SetKeyName(2, "")
        Me.il.Images.SetKeyName(3, "")
        Me.il.Images.SetKeyName(4, "")
        Me.il.Images.SetKeyName(5, "")
        '
        'lblRun
        '
        Me.lblRun.ImageIndex = 0
        Me.lblRun.ImageList = Me.il
        Me.lblRun.Location = New System.Drawing.Point(360, 12)
        Me.lblRun.Name = "lblRun"
        Me.lblRun.Size = New System.Drawing.Size(128, 25)
        Me.lblRun.TabIndex = 24
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(500, 219)
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        '
        'tpConfiguration
        '
        Me.tpConfiguration.BackColor = System.Drawing.Color.White
        Me.tpConfiguration.Controls.Add(Me.Label7)
        Me.tpConfiguration.Controls.Add(Me.txtKeepXNumberOfVersions)
        Me.tpConfiguration.Controls.Add(Me.Label2)
        Me.tpConfiguration.Controls.Add(Me.chkUseVersioning)
        Me.tpConfiguration.Controls.Add(Me.chkAutoStart)
        Me.tpConfiguration.Controls.Add(Me.Label1)
        Me.tpConfiguration.Controls.Add(Me.btnDir)
        Me.tpConfiguration.Controls.Add(Me.Label4)
        Me.tpConfiguration.Controls.Add(Me.txtServerTimeout)
        Me.tpConfiguration.Controls.Add(Me.Label3)
        Me.tpConfiguration.Controls.Add(Me.txtPort)
        Me.tpConfiguration.Controls.Add(Me.txtCachePath)
        Me.tpConfiguration.Controls.Add(Me.Label5)
        Me.tpConfiguration.Controls.Add(Me.Label6)
        Me.tpConfiguration.Controls.Add(Me.btnSave)
        Me.tpConfiguration.Location = New System.Drawing.Point(4, 22)
        Me.tpConfiguration.Name = "tpConfiguration"
        Me.tpConfiguration.Size = New System.Drawing.Size(500, 219)
        Me.tpConfiguration.TabIndex = 1
        Me.tpConfiguration.Text = "Configuration"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(256, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 20)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "versions of each job"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Visible = False
        '
        'txtKeepXNumberOfVersions
        '
        Me.txtKeepXNumberOfVersions.Location = New System.Drawing.Point(220, 108)
        Me.txtKeepXNumberOfVersions.Name = "txtKeepXNumberOfVersions"
        Me.txtKeepXNumberOfVersions.Size = New System.Drawing.Size(32, 20)
        Me.txtKeepXNumberOfVersions.TabIndex = 35
        Me.txtKeepXNumberOfVersions.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(180, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Keep"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'chkUseVersioning
        '
        Me.chkUseVersioning.Location = New System.Drawing.Point(12, 108)
        Me.chkUseVersioning.Name = "chkUseVersioning"
        Me.chkUseVersioning.Size = New System.Drawing.Size(164, 20)
        Me.chkUseVersioning.TabIndex = 33
        Me.chkUseVersioning.Text = "Enable Job Versioning"
        Me.chkUseVersioning.Visible = False
        '
        'chkAutoStart
        '
        Me.chkAutoStart.Location = New System.Drawing.Point(12, 168)
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.chkAutoStart.Size = New System.Drawing.Size(352, 20)
        Me.chkAutoStart.TabIndex = 32
        Me.chkAutoStart.Text = "Auto-start server when program starts"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(0, 199)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(500, 20)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Copyright (c) 2000 - 2010  Example Data Works, Inc.  -  All rights reserved."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDir
        '
        Me.btnDir.BackColor = System.Drawing.SystemColors.Control
        Me.btnDir.Location = New System.Drawing.Point(456, 20)
        Me.btnDir.Name = "btnDir"
        Me.btnDir.Size = New System.Drawing.Size(28, 20)
        Me.btnDir.TabIndex = 21
        Me.btnDir.Text = "..."
        Me.btnDir.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(160, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "seconds"
        '
        'txtServerTimeout
        '
        Me.txtServerTimeout.Location = New System.Drawing.Point(100, 68)
        Me.txtServerTimeout.Name = "txtServerTimeout"
        Me.txtServerTimeout.Size = New System.Drawing.Size(60, 20)
        Me.txtServerTimeout.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 16)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Server Timeout:"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(100, 44)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(60, 20)
        Me.txtPort.TabIndex = 15
        '
        'txtCachePath
        '
        Me.txtCachePath.Location = New System.Drawing.Point(100, 20)
        Me.txtCachePath.Name = "txtCachePath"
        Me.txtCachePath.Size = New System.Drawing.Size(348, 20)
        Me.txtCachePath.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 16)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Port:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 16)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Cache Path:"
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(392, 160)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(92, 28)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "VISHelp.chm"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStartStop, Me.mnuProperties, Me.MenuItem1, Me.btnClose})
        '
        'mnuStartStop
        '
        Me.mnuStartStop.Index = 0
        Me.mnuStartStop.Text = "Start Personal Server"
        '
        'mnuProperties
        '
        Me.mnuProperties.Index = 1
        Me.mnuProperties.Text = "Properties"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'btnClose
        '
        Me.btnClose.Index = 3
        Me.btnClose.Text = "Close"
        '
        'tmrAutoStart
        '
        Me.tmrAutoStart.Interval = 500
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "BlueSky Integration Studio - Personal Server"
        Me.NotifyIcon1.Visible = True
        '
        'CRServerForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(508, 245)
        Me.Controls.Add(Me.TabControl1)
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "CRServerForm"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlueSky Integration Studio - Personal Server"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TabControl1.ResumeLayout(False)
        Me.tpDashboard.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpConfiguration.ResumeLayout(False)
        Me.tpConfiguration.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpDashboard As System.Windows.Forms.TabPage
    Friend WithEvents tpConfiguration As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCachePath As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtServerTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDir As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblRun As System.Windows.Forms.Label
    Friend WithEvents il As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStartStop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.MenuItem
    Friend WithEvents chkAutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents tmrAutoStart As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents chkUseVersioning As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKeepXNumberOfVersions As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblStop As System.Windows.Forms.Label
End Class
