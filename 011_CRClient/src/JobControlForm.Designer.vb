Partial Class JobControlForm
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

    Friend WithEvents JobsTree As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents tbImageList As System.Windows.Forms.ImageList
    Friend WithEvents btnMonitor As System.Windows.Forms.Button
    Friend WithEvents btnLogs As System.Windows.Forms.Button
    Friend WithEvents btnScheduler As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboAppDomains As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents sbStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbServerTime As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbServerDateTime As System.Windows.Forms.StatusBarPanel
    Friend WithEvents LoopTimer As System.Windows.Forms.Timer
    Friend WithEvents TreeListImages As System.Windows.Forms.ImageList
    Friend WithEvents JobsList As System.Windows.Forms.ListView
    Friend WithEvents ctlRefreshEvery As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnDeleteJob As System.Windows.Forms.Button
    Friend WithEvents lblRefreshEvery As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents ListViewMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRun As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMonitor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReset As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStop As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenDesign As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVersionManager As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCompileJobs As System.Windows.Forms.MenuItem
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents ToolbarImages As System.Windows.Forms.ImageList
    Friend WithEvents lblCompileALL As System.Windows.Forms.Label
    Friend WithEvents mnuDeleteJob As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDocumentSelectedJobs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDocumentAllJobs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDocumentFromSequence As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JobControlForm))
        Me.JobsTree = New System.Windows.Forms.TreeView
        Me.TreeListImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblCompileALL = New System.Windows.Forms.Label
        Me.lblHelp = New System.Windows.Forms.Label
        Me.btnHelp = New System.Windows.Forms.Button
        Me.tbImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDeleteJob = New System.Windows.Forms.Button
        Me.cboAppDomains = New System.Windows.Forms.ComboBox
        Me.btnScheduler = New System.Windows.Forms.Button
        Me.ToolbarImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnLogs = New System.Windows.Forms.Button
        Me.btnMonitor = New System.Windows.Forms.Button
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnPlay = New System.Windows.Forms.Button
        Me.ctlRefreshEvery = New System.Windows.Forms.NumericUpDown
        Me.lblRefreshEvery = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.sbStatus = New System.Windows.Forms.StatusBarPanel
        Me.sbServerTime = New System.Windows.Forms.StatusBarPanel
        Me.sbServerDateTime = New System.Windows.Forms.StatusBarPanel
        Me.LoopTimer = New System.Windows.Forms.Timer(Me.components)
        Me.JobsList = New System.Windows.Forms.ListView
        Me.ListViewMenu = New System.Windows.Forms.ContextMenu
        Me.mnuRun = New System.Windows.Forms.MenuItem
        Me.mnuMonitor = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuSchedule = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuReset = New System.Windows.Forms.MenuItem
        Me.mnuStop = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuDeleteJob = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuVersionManager = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuDocumentSelectedJobs = New System.Windows.Forms.MenuItem
        Me.mnuDocumentAllJobs = New System.Windows.Forms.MenuItem
        Me.mnuDocumentFromSequence = New System.Windows.Forms.MenuItem
        Me.mnuCompileJobs = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuOpenDesign = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        CType(Me.ctlRefreshEvery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbServerTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbServerDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JobsTree
        '
        Me.JobsTree.BackColor = System.Drawing.Color.White
        Me.JobsTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.JobsTree.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JobsTree.HideSelection = False
        Me.JobsTree.ImageIndex = 0
        Me.JobsTree.ImageList = Me.TreeListImages
        Me.JobsTree.Location = New System.Drawing.Point(0, 44)
        Me.JobsTree.Name = "JobsTree"
        Me.JobsTree.SelectedImageIndex = 0
        Me.JobsTree.Size = New System.Drawing.Size(160, 399)
        Me.JobsTree.TabIndex = 1
        '
        'TreeListImages
        '
        Me.TreeListImages.ImageStream = CType(resources.GetObject("TreeListImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeListImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeListImages.Images.SetKeyName(0, "")
        Me.TreeListImages.Images.SetKeyName(1, "")
        Me.TreeListImages.Images.SetKeyName(2, "")
        Me.TreeListImages.Images.SetKeyName(3, "")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblCompileALL)
        Me.Panel1.Controls.Add(Me.lblHelp)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnDeleteJob)
        Me.Panel1.Controls.Add(Me.cboAppDomains)
        Me.Panel1.Controls.Add(Me.btnScheduler)
        Me.Panel1.Controls.Add(Me.btnLogs)
        Me.Panel1.Controls.Add(Me.btnMonitor)
        Me.Panel1.Controls.Add(Me.btnReset)
        Me.Panel1.Controls.Add(Me.btnStop)
        Me.Panel1.Controls.Add(Me.btnPlay)
        Me.Panel1.Controls.Add(Me.ctlRefreshEvery)
        Me.Panel1.Controls.Add(Me.lblRefreshEvery)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(779, 44)
        Me.Panel1.TabIndex = 4
        '
        'lblCompileALL
        '
        Me.lblCompileALL.BackColor = System.Drawing.Color.White
        Me.lblCompileALL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCompileALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompileALL.ForeColor = System.Drawing.Color.Black
        Me.lblCompileALL.Location = New System.Drawing.Point(478, 26)
        Me.lblCompileALL.Name = "lblCompileALL"
        Me.lblCompileALL.Size = New System.Drawing.Size(11, 12)
        Me.lblCompileALL.TabIndex = 25
        Me.lblCompileALL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHelp
        '
        Me.lblHelp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblHelp.Image = CType(resources.GetObject("lblHelp.Image"), System.Drawing.Image)
        Me.lblHelp.Location = New System.Drawing.Point(729, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(46, 40)
        Me.lblHelp.TabIndex = 24
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.ImageIndex = 7
        Me.btnHelp.ImageList = Me.tbImageList
        Me.btnHelp.Location = New System.Drawing.Point(675, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(32, 24)
        Me.btnHelp.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Help")
        Me.btnHelp.UseVisualStyleBackColor = False
        Me.btnHelp.Visible = False
        '
        'tbImageList
        '
        Me.tbImageList.ImageStream = CType(resources.GetObject("tbImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.tbImageList.Images.SetKeyName(0, "")
        Me.tbImageList.Images.SetKeyName(1, "")
        Me.tbImageList.Images.SetKeyName(2, "")
        Me.tbImageList.Images.SetKeyName(3, "")
        Me.tbImageList.Images.SetKeyName(4, "")
        Me.tbImageList.Images.SetKeyName(5, "")
        Me.tbImageList.Images.SetKeyName(6, "")
        Me.tbImageList.Images.SetKeyName(7, "")
        '
        'btnDeleteJob
        '
        Me.btnDeleteJob.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteJob.ImageIndex = 6
        Me.btnDeleteJob.ImageList = Me.tbImageList
        Me.btnDeleteJob.Location = New System.Drawing.Point(643, 8)
        Me.btnDeleteJob.Name = "btnDeleteJob"
        Me.btnDeleteJob.Size = New System.Drawing.Size(32, 24)
        Me.btnDeleteJob.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.btnDeleteJob, "Delete all traces of the selected Job")
        Me.btnDeleteJob.UseVisualStyleBackColor = False
        Me.btnDeleteJob.Visible = False
        '
        'cboAppDomains
        '
        Me.cboAppDomains.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAppDomains.Location = New System.Drawing.Point(8, 8)
        Me.cboAppDomains.Name = "cboAppDomains"
        Me.cboAppDomains.Size = New System.Drawing.Size(152, 21)
        Me.cboAppDomains.TabIndex = 0
        '
        'btnScheduler
        '
        Me.btnScheduler.BackColor = System.Drawing.Color.Transparent
        Me.btnScheduler.ImageIndex = 5
        Me.btnScheduler.ImageList = Me.ToolbarImages
        Me.btnScheduler.Location = New System.Drawing.Point(402, 2)
        Me.btnScheduler.Name = "btnScheduler"
        Me.btnScheduler.Size = New System.Drawing.Size(38, 38)
        Me.btnScheduler.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnScheduler, "Scheduler")
        Me.btnScheduler.UseVisualStyleBackColor = False
        '
        'ToolbarImages
        '
        Me.ToolbarImages.ImageStream = CType(resources.GetObject("ToolbarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ToolbarImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ToolbarImages.Images.SetKeyName(0, "JobControl_Play.gif")
        Me.ToolbarImages.Images.SetKeyName(1, "JobControl_Stop.gif")
        Me.ToolbarImages.Images.SetKeyName(2, "JobControl_Reset.gif")
        Me.ToolbarImages.Images.SetKeyName(3, "JobControl_Monitor.gif")
        Me.ToolbarImages.Images.SetKeyName(4, "JobControl_Logs.gif")
        Me.ToolbarImages.Images.SetKeyName(5, "JobControl_Schedule.gif")
        '
        'btnLogs
        '
        Me.btnLogs.BackColor = System.Drawing.Color.Transparent
        Me.btnLogs.ImageIndex = 4
        Me.btnLogs.ImageList = Me.ToolbarImages
        Me.btnLogs.Location = New System.Drawing.Point(363, 2)
        Me.btnLogs.Name = "btnLogs"
        Me.btnLogs.Size = New System.Drawing.Size(38, 38)
        Me.btnLogs.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnLogs, "View Job Logs")
        Me.btnLogs.UseVisualStyleBackColor = False
        '
        'btnMonitor
        '
        Me.btnMonitor.BackColor = System.Drawing.Color.Transparent
        Me.btnMonitor.ImageIndex = 3
        Me.btnMonitor.ImageList = Me.ToolbarImages
        Me.btnMonitor.Location = New System.Drawing.Point(324, 2)
        Me.btnMonitor.Name = "btnMonitor"
        Me.btnMonitor.Size = New System.Drawing.Size(38, 38)
        Me.btnMonitor.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnMonitor, "Job Progress")
        Me.btnMonitor.UseVisualStyleBackColor = False
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.Transparent
        Me.btnReset.ImageIndex = 2
        Me.btnReset.ImageList = Me.ToolbarImages
        Me.btnReset.Location = New System.Drawing.Point(262, 1)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(38, 38)
        Me.btnReset.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnReset, "Reset Job")
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.Color.Transparent
        Me.btnStop.ImageIndex = 1
        Me.btnStop.ImageList = Me.ToolbarImages
        Me.btnStop.Location = New System.Drawing.Point(223, 1)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(38, 38)
        Me.btnStop.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnStop, "Stop Job")
        Me.btnStop.UseVisualStyleBackColor = False
        '
        'btnPlay
        '
        Me.btnPlay.BackColor = System.Drawing.Color.Transparent
        Me.btnPlay.ImageIndex = 0
        Me.btnPlay.ImageList = Me.ToolbarImages
        Me.btnPlay.Location = New System.Drawing.Point(184, 1)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(38, 38)
        Me.btnPlay.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnPlay, "Run Job")
        Me.btnPlay.UseVisualStyleBackColor = False
        '
        'ctlRefreshEvery
        '
        Me.ctlRefreshEvery.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ctlRefreshEvery.Location = New System.Drawing.Point(571, 8)
        Me.ctlRefreshEvery.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.ctlRefreshEvery.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.ctlRefreshEvery.Name = "ctlRefreshEvery"
        Me.ctlRefreshEvery.Size = New System.Drawing.Size(48, 20)
        Me.ctlRefreshEvery.TabIndex = 7
        Me.ctlRefreshEvery.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblRefreshEvery
        '
        Me.lblRefreshEvery.BackColor = System.Drawing.Color.White
        Me.lblRefreshEvery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRefreshEvery.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefreshEvery.ForeColor = System.Drawing.Color.Black
        Me.lblRefreshEvery.Location = New System.Drawing.Point(474, 8)
        Me.lblRefreshEvery.Name = "lblRefreshEvery"
        Me.lblRefreshEvery.Size = New System.Drawing.Size(96, 20)
        Me.lblRefreshEvery.TabIndex = 20
        Me.lblRefreshEvery.Text = "Refresh every (s.)"
        Me.lblRefreshEvery.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(160, 44)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 399)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 443)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbStatus, Me.sbServerTime, Me.sbServerDateTime})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(779, 22)
        Me.StatusBar1.TabIndex = 6
        '
        'sbStatus
        '
        Me.sbStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbStatus.Name = "sbStatus"
        Me.sbStatus.Width = 671
        '
        'sbServerTime
        '
        Me.sbServerTime.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbServerTime.Name = "sbServerTime"
        Me.sbServerTime.Text = "Last Refresh:"
        Me.sbServerTime.Width = 81
        '
        'sbServerDateTime
        '
        Me.sbServerDateTime.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbServerDateTime.Name = "sbServerDateTime"
        Me.sbServerDateTime.Width = 10
        '
        'LoopTimer
        '
        Me.LoopTimer.Interval = 10000
        '
        'JobsList
        '
        Me.JobsList.ContextMenu = Me.ListViewMenu
        Me.JobsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JobsList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JobsList.HideSelection = False
        Me.JobsList.Location = New System.Drawing.Point(166, 44)
        Me.JobsList.Name = "JobsList"
        Me.JobsList.Size = New System.Drawing.Size(613, 399)
        Me.JobsList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.JobsList.TabIndex = 7
        Me.JobsList.UseCompatibleStateImageBehavior = False
        Me.JobsList.View = System.Windows.Forms.View.Details
        '
        'ListViewMenu
        '
        Me.ListViewMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRun, Me.mnuMonitor, Me.MenuItem1, Me.mnuRefresh, Me.MenuItem3, Me.mnuSchedule, Me.MenuItem5, Me.mnuReset, Me.mnuStop, Me.MenuItem6, Me.mnuDeleteJob, Me.MenuItem8, Me.mnuVersionManager, Me.MenuItem2, Me.MenuItem7, Me.mnuCompileJobs, Me.MenuItem4, Me.mnuOpenDesign})
        '
        'mnuRun
        '
        Me.mnuRun.Index = 0
        Me.mnuRun.Text = "Run"
        '
        'mnuMonitor
        '
        Me.mnuMonitor.Index = 1
        Me.mnuMonitor.Text = "Monitor"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "View Job Log"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Index = 3
        Me.mnuRefresh.Text = "Refresh"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "-"
        '
        'mnuSchedule
        '
        Me.mnuSchedule.Index = 5
        Me.mnuSchedule.Text = "Schedule"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "-"
        '
        'mnuReset
        '
        Me.mnuReset.Index = 7
        Me.mnuReset.Text = "Reset"
        '
        'mnuStop
        '
        Me.mnuStop.Index = 8
        Me.mnuStop.Text = "Stop"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 9
        Me.MenuItem6.Text = "-"
        '
        'mnuDeleteJob
        '
        Me.mnuDeleteJob.Index = 10
        Me.mnuDeleteJob.Text = "Delete this Job"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 11
        Me.MenuItem8.Text = "-"
        '
        'mnuVersionManager
        '
        Me.mnuVersionManager.Index = 12
        Me.mnuVersionManager.Text = "Version Manager"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 13
        Me.MenuItem2.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 14
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDocumentSelectedJobs, Me.mnuDocumentAllJobs, Me.mnuDocumentFromSequence})
        Me.MenuItem7.Text = "Documentation"
        '
        'mnuDocumentSelectedJobs
        '
        Me.mnuDocumentSelectedJobs.Index = 0
        Me.mnuDocumentSelectedJobs.Text = "Document the selected job(s)"
        '
        'mnuDocumentAllJobs
        '
        Me.mnuDocumentAllJobs.Index = 1
        Me.mnuDocumentAllJobs.Text = "Document all jobs in this Application Domain"
        '
        'mnuDocumentFromSequence
        '
        Me.mnuDocumentFromSequence.Index = 2
        Me.mnuDocumentFromSequence.Text = "Document the selected Sequence job, and all jobs under it (recursive)"
        '
        'mnuCompileJobs
        '
        Me.mnuCompileJobs.Index = 15
        Me.mnuCompileJobs.Text = "Compile"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 16
        Me.MenuItem4.Text = "-"
        '
        'mnuOpenDesign
        '
        Me.mnuOpenDesign.Index = 17
        Me.mnuOpenDesign.ShowShortcut = False
        Me.mnuOpenDesign.Text = "Open Design"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "VISHelp.chm"
        '
        'JobControlForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(779, 465)
        Me.Controls.Add(Me.JobsList)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.JobsTree)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.HelpProvider1.SetHelpKeyword(Me, "Job_Control.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "JobControlForm"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = "Job Control"
        Me.Panel1.ResumeLayout(False)
        CType(Me.ctlRefreshEvery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbServerTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbServerDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
