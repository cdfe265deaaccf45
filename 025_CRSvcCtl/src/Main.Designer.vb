Option Explicit On 
Option Strict On

Partial Public Class Main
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

    Friend WithEvents txtLoc5 As System.Windows.Forms.TextBox
    Friend WithEvents txtLoc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtLoc3 As System.Windows.Forms.TextBox
    Friend WithEvents txtLoc2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLoc1 As System.Windows.Forms.TextBox
    Friend WithEvents btnLoc5 As System.Windows.Forms.Button
    Friend WithEvents btnLoc4 As System.Windows.Forms.Button
    Friend WithEvents btnLoc3 As System.Windows.Forms.Button
    Friend WithEvents btnLoc2 As System.Windows.Forms.Button
    Friend WithEvents btnLoc1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents udNumOfWorkbooks As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents il As System.Windows.Forms.ImageList
    Friend WithEvents BackgroundPanel As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDir As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtServerTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnConfigure As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtCachePath As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnStartStop As System.Windows.Forms.Button
    Friend WithEvents lblRunningStatus As System.Windows.Forms.Label
    Friend WithEvents lblStartStop As System.Windows.Forms.Label
    Friend WithEvents chkUseVersioning As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKeepXNumberOfVersions As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.il = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.BackgroundPanel = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.udNumOfWorkbooks = New System.Windows.Forms.NumericUpDown
        Me.txtLoc5 = New System.Windows.Forms.TextBox
        Me.txtLoc4 = New System.Windows.Forms.TextBox
        Me.txtLoc3 = New System.Windows.Forms.TextBox
        Me.txtLoc2 = New System.Windows.Forms.TextBox
        Me.txtLoc1 = New System.Windows.Forms.TextBox
        Me.btnLoc5 = New System.Windows.Forms.Button
        Me.btnLoc4 = New System.Windows.Forms.Button
        Me.btnLoc3 = New System.Windows.Forms.Button
        Me.btnLoc2 = New System.Windows.Forms.Button
        Me.btnLoc1 = New System.Windows.Forms.Button
        Me.txtKeepXNumberOfVersions = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkUseVersioning = New System.Windows.Forms.CheckBox
        Me.lblStartStop = New System.Windows.Forms.Label
        Me.lblRunningStatus = New System.Windows.Forms.Label
        Me.btnStartStop = New System.Windows.Forms.Button
        Me.btnDir = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtServerTimeout = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnConfigure = New System.Windows.Forms.Button
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtCachePath = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundPanel.SuspendLayout()
        CType(Me.udNumOfWorkbooks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "VISHelp.chm"
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BackgroundPanel.BackgroundImage = CType(resources.GetObject("BackgroundPanel.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BackgroundPanel.Controls.Add(Me.Label16)
        Me.BackgroundPanel.Controls.Add(Me.udNumOfWorkbooks)
        Me.BackgroundPanel.Controls.Add(Me.txtLoc5)
        Me.BackgroundPanel.Controls.Add(Me.txtLoc4)
        Me.BackgroundPanel.Controls.Add(Me.txtLoc3)
        Me.BackgroundPanel.Controls.Add(Me.txtLoc2)
        Me.BackgroundPanel.Controls.Add(Me.txtLoc1)
        Me.BackgroundPanel.Controls.Add(Me.btnLoc5)
        Me.BackgroundPanel.Controls.Add(Me.btnLoc4)
        Me.BackgroundPanel.Controls.Add(Me.btnLoc3)
        Me.BackgroundPanel.Controls.Add(Me.btnLoc2)
        Me.BackgroundPanel.Controls.Add(Me.btnLoc1)
        Me.BackgroundPanel.Controls.Add(Me.txtKeepXNumberOfVersions)
        Me.BackgroundPanel.Controls.Add(Me.Label6)
        Me.BackgroundPanel.Controls.Add(Me.chkUseVersioning)
        Me.BackgroundPanel.Controls.Add(Me.lblStartStop)
        Me.BackgroundPanel.Controls.Add(Me.lblRunningStatus)
        Me.BackgroundPanel.Controls.Add(Me.btnStartStop)
        Me.BackgroundPanel.Controls.Add(Me.btnDir)
        Me.BackgroundPanel.Controls.Add(Me.Label4)
        Me.BackgroundPanel.Controls.Add(Me.txtServerTimeout)
        Me.BackgroundPanel.Controls.Add(Me.Label3)
        Me.BackgroundPanel.Controls.Add(Me.btnConfigure)
        Me.BackgroundPanel.Controls.Add(Me.txtPort)
        Me.BackgroundPanel.Controls.Add(Me.txtCachePath)
        Me.BackgroundPanel.Controls.Add(Me.btnSave)
        Me.BackgroundPanel.Controls.Add(Me.Label2)
        Me.BackgroundPanel.Controls.Add(Me.Label1)
        Me.BackgroundPanel.Controls.Add(Me.Label7)
        Me.BackgroundPanel.Controls.Add(Me.Label9)
        Me.BackgroundPanel.Controls.Add(Me.Label14)
        Me.BackgroundPanel.Controls.Add(Me.Label13)
        Me.BackgroundPanel.Controls.Add(Me.Label12)
        Me.BackgroundPanel.Controls.Add(Me.Label11)
        Me.BackgroundPanel.Controls.Add(Me.Label10)
        Me.BackgroundPanel.Controls.Add(Me.Label15)
        Me.BackgroundPanel.Controls.Add(Me.Label5)
        Me.BackgroundPanel.Controls.Add(Me.Label8)
        Me.BackgroundPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackgroundPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackgroundPanel.Name = "BackgroundPanel"
        Me.BackgroundPanel.Size = New System.Drawing.Size(499, 158)
        Me.BackgroundPanel.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(30, 363)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(431, 39)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = resources.GetString("Label16.Text")
        '
        'udNumOfWorkbooks
        '
        Me.udNumOfWorkbooks.Location = New System.Drawing.Point(264, 334)
        Me.udNumOfWorkbooks.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.udNumOfWorkbooks.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udNumOfWorkbooks.Name = "udNumOfWorkbooks"
        Me.udNumOfWorkbooks.Size = New System.Drawing.Size(75, 20)
        Me.udNumOfWorkbooks.TabIndex = 53
        Me.udNumOfWorkbooks.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.udNumOfWorkbooks, "Maximum number of Workbooks that can run at once on the server through scheduling")
        Me.udNumOfWorkbooks.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'txtLoc5
        '
        Me.txtLoc5.Location = New System.Drawing.Point(94, 519)
        Me.txtLoc5.Name = "txtLoc5"
        Me.txtLoc5.Size = New System.Drawing.Size(333, 20)
        Me.txtLoc5.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.txtLoc5, "Where the server will cache temporary files")
        '
        'txtLoc4
        '
        Me.txtLoc4.Location = New System.Drawing.Point(94, 493)
        Me.txtLoc4.Name = "txtLoc4"
        Me.txtLoc4.Size = New System.Drawing.Size(333, 20)
        Me.txtLoc4.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.txtLoc4, "Where the server will cache temporary files")
        '
        'txtLoc3
        '
        Me.txtLoc3.Location = New System.Drawing.Point(94, 467)
        Me.txtLoc3.Name = "txtLoc3"
        Me.txtLoc3.Size = New System.Drawing.Size(333, 20)
        Me.txtLoc3.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.txtLoc3, "Where the server will cache temporary files")
        '
        'txtLoc2
        '
        Me.txtLoc2.Location = New System.Drawing.Point(94, 441)
        Me.txtLoc2.Name = "txtLoc2"
        Me.txtLoc2.Size = New System.Drawing.Size(333, 20)
        Me.txtLoc2.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.txtLoc2, "Where the server will cache temporary files")
        '
        'txtLoc1
        '
        Me.txtLoc1.Location = New System.Drawing.Point(94, 414)
        Me.txtLoc1.Name = "txtLoc1"
        Me.txtLoc1.Size = New System.Drawing.Size(333, 20)
        Me.txtLoc1.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.txtLoc1, "Where the server will cache temporary files")
        '
        'btnLoc5
        '
        Me.btnLoc5.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoc5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoc5.Location = New System.Drawing.Point(433, 518)
        Me.btnLoc5.Name = "btnLoc5"
        Me.btnLoc5.Size = New System.Drawing.Size(28, 20)
        Me.btnLoc5.TabIndex = 41
        Me.btnLoc5.Text = "..."
        Me.btnLoc5.UseVisualStyleBackColor = False
        '
        'btnLoc4
        '
        Me.btnLoc4.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoc4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoc4.Location = New System.Drawing.Point(433, 492)
        Me.btnLoc4.Name = "btnLoc4"
        Me.btnLoc4.Size = New System.Drawing.Size(28, 20)
        Me.btnLoc4.TabIndex = 40
        Me.btnLoc4.Text = "..."
        Me.btnLoc4.UseVisualStyleBackColor = False
        '
        'btnLoc3
        '
        Me.btnLoc3.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoc3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoc3.Location = New System.Drawing.Point(433, 466)
        Me.btnLoc3.Name = "btnLoc3"
        Me.btnLoc3.Size = New System.Drawing.Size(28, 20)
        Me.btnLoc3.TabIndex = 39
        Me.btnLoc3.Text = "..."
        Me.btnLoc3.UseVisualStyleBackColor = False
        '
        'btnLoc2
        '
        Me.btnLoc2.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoc2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoc2.Location = New System.Drawing.Point(433, 440)
        Me.btnLoc2.Name = "btnLoc2"
        Me.btnLoc2.Size = New System.Drawing.Size(28, 20)
        Me.btnLoc2.TabIndex = 38
        Me.btnLoc2.Text = "..."
        Me.btnLoc2.UseVisualStyleBackColor = False
        '
        'btnLoc1
        '
        Me.btnLoc1.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoc1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoc1.Location = New System.Drawing.Point(433, 414)
        Me.btnLoc1.Name = "btnLoc1"
        Me.btnLoc1.Size = New System.Drawing.Size(28, 20)
        Me.btnLoc1.TabIndex = 37
        Me.btnLoc1.Text = "..."
        Me.btnLoc1.UseVisualStyleBackColor = False
        '
        'txtKeepXNumberOfVersions
        '
        Me.txtKeepXNumberOfVersions.Location = New System.Drawing.Point(261, 277)
        Me.txtKeepXNumberOfVersions.MaxLength = 3
        Me.txtKeepXNumberOfVersions.Name = "txtKeepXNumberOfVersions"
        Me.txtKeepXNumberOfVersions.Size = New System.Drawing.Size(28, 20)
        Me.txtKeepXNumberOfVersions.TabIndex = 33
        Me.txtKeepXNumberOfVersions.Text = "10"
        Me.ToolTip1.SetToolTip(Me.txtKeepXNumberOfVersions, "Number of version copies to keep for each job")
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(200, 274)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 25)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Keep up to "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseVersioning
        '
        Me.chkUseVersioning.BackColor = System.Drawing.Color.Transparent
        Me.chkUseVersioning.Checked = True
        Me.chkUseVersioning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseVersioning.Location = New System.Drawing.Point(32, 274)
        Me.chkUseVersioning.Name = "chkUseVersioning"
        Me.chkUseVersioning.Size = New System.Drawing.Size(162, 25)
        Me.chkUseVersioning.TabIndex = 31
        Me.chkUseVersioning.Text = "Enable Job Versioning"
        Me.ToolTip1.SetToolTip(Me.chkUseVersioning, "Check to enable job versioning")
        Me.chkUseVersioning.UseVisualStyleBackColor = False
        '
        'lblStartStop
        '
        Me.lblStartStop.BackColor = System.Drawing.Color.Transparent
        Me.lblStartStop.ImageIndex = 0
        Me.lblStartStop.ImageList = Me.il
        Me.lblStartStop.Location = New System.Drawing.Point(356, 56)
        Me.lblStartStop.Name = "lblStartStop"
        Me.lblStartStop.Size = New System.Drawing.Size(128, 25)
        Me.lblStartStop.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.lblStartStop, "Click this button to start/stop the Enterprise server.")
        '
        'lblRunningStatus
        '
        Me.lblRunningStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblRunningStatus.ImageIndex = 5
        Me.lblRunningStatus.ImageList = Me.il
        Me.lblRunningStatus.Location = New System.Drawing.Point(356, 16)
        Me.lblRunningStatus.Name = "lblRunningStatus"
        Me.lblRunningStatus.Size = New System.Drawing.Size(128, 25)
        Me.lblRunningStatus.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.lblRunningStatus, "Current Server Status")
        '
        'btnStartStop
        '
        Me.btnStartStop.BackColor = System.Drawing.SystemColors.Control
        Me.btnStartStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartStop.Location = New System.Drawing.Point(8, 96)
        Me.btnStartStop.Name = "btnStartStop"
        Me.btnStartStop.Size = New System.Drawing.Size(48, 24)
        Me.btnStartStop.TabIndex = 28
        Me.btnStartStop.Text = "Start"
        Me.btnStartStop.UseVisualStyleBackColor = False
        Me.btnStartStop.Visible = False
        '
        'btnDir
        '
        Me.btnDir.BackColor = System.Drawing.SystemColors.Control
        Me.btnDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDir.Location = New System.Drawing.Point(434, 194)
        Me.btnDir.Name = "btnDir"
        Me.btnDir.Size = New System.Drawing.Size(28, 20)
        Me.btnDir.TabIndex = 26
        Me.btnDir.Text = "..."
        Me.btnDir.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(182, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "seconds"
        '
        'txtServerTimeout
        '
        Me.txtServerTimeout.Location = New System.Drawing.Point(118, 242)
        Me.txtServerTimeout.Name = "txtServerTimeout"
        Me.txtServerTimeout.Size = New System.Drawing.Size(60, 20)
        Me.txtServerTimeout.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.txtServerTimeout, "Number of seconds to wait for file access, or responses from functions")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(30, 246)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Server Timeout:"
        '
        'btnConfigure
        '
        Me.btnConfigure.BackColor = System.Drawing.SystemColors.Control
        Me.btnConfigure.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConfigure.Location = New System.Drawing.Point(398, 123)
        Me.btnConfigure.Name = "btnConfigure"
        Me.btnConfigure.Size = New System.Drawing.Size(84, 22)
        Me.btnConfigure.TabIndex = 22
        Me.btnConfigure.Text = "Configure >>"
        Me.btnConfigure.UseVisualStyleBackColor = False
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(118, 218)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(60, 20)
        Me.txtPort.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtPort, "Port to listen on.  (default: 7570)")
        '
        'txtCachePath
        '
        Me.txtCachePath.Location = New System.Drawing.Point(118, 194)
        Me.txtCachePath.Name = "txtCachePath"
        Me.txtCachePath.Size = New System.Drawing.Size(308, 20)
        Me.txtCachePath.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.txtCachePath, "Where the server will cache temporary files")
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(318, 555)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(144, 26)
        Me.btnSave.TabIndex = 17
        Me.btnSave.Text = "Save Settings"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(30, 222)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Port:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(30, 198)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Cache Path:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(292, 274)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 25)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "versions of each Job"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(29, 170)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(432, 24)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "BlueSky Integration Studio Settings"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(30, 523)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 16)
        Me.Label14.TabIndex = 51
        Me.Label14.Text = "Location 5:"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(30, 497)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 16)
        Me.Label13.TabIndex = 50
        Me.Label13.Text = "Location 4:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(30, 470)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 16)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "Location 3:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(30, 444)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 16)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "Location 2:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(30, 416)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 16)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Location 1:"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(30, 337)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(248, 17)
        Me.Label15.TabIndex = 52
        Me.Label15.Text = "Max number of Workbooks to run concurrently:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(97, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(251, 16)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Copyright (c) 2000 - 2010  Example Analytics Inc."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(30, 310)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(432, 24)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "BlueSky Queue Management for Workbooks"
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(499, 158)
        Me.Controls.Add(Me.BackgroundPanel)
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlueSky Integration Studio Service Controller"
        Me.BackgroundPanel.ResumeLayout(False)
        Me.BackgroundPanel.PerformLayout()
        CType(Me.udNumOfWorkbooks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
