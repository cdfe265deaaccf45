Partial Class HelperWindow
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
    Friend WithEvents llNewJob As System.Windows.Forms.LinkLabel
    Friend WithEvents llOpen As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents llJobControl As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkShowWindow As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents HelperTree As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HelperWindow))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Job1", 3, 3)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Job2", 3, 3)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Job3", 3, 3)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Job4", 3, 3)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Job5", 3, 3)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last 5 job designs", 4, 4, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Example Systems Website", 2, 2)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Help System", 2, 2)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Information Sources", 1, 1, New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8})
        Me.llNewJob = New System.Windows.Forms.LinkLabel
        Me.llOpen = New System.Windows.Forms.LinkLabel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.llJobControl = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.chkShowWindow = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.HelperTree = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblDate = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'llNewJob
        '
        Me.llNewJob.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llNewJob.BackColor = System.Drawing.Color.White
        Me.llNewJob.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llNewJob.Location = New System.Drawing.Point(82, 164)
        Me.llNewJob.Name = "llNewJob"
        Me.llNewJob.Size = New System.Drawing.Size(156, 20)
        Me.llNewJob.TabIndex = 0
        Me.llNewJob.TabStop = True
        Me.llNewJob.Text = "Create a New Job"
        Me.ToolTip1.SetToolTip(Me.llNewJob, "Open a new design window and start building a job!")
        '
        'llOpen
        '
        Me.llOpen.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llOpen.BackColor = System.Drawing.Color.White
        Me.llOpen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llOpen.Location = New System.Drawing.Point(82, 187)
        Me.llOpen.Name = "llOpen"
        Me.llOpen.Size = New System.Drawing.Size(183, 16)
        Me.llOpen.TabIndex = 1
        Me.llOpen.TabStop = True
        Me.llOpen.Text = "Open an Existing Job"
        Me.ToolTip1.SetToolTip(Me.llOpen, "Open a previously saved job design")
        Me.ToolTip1.AutomaticDelay = 750
        '
        'llJobControl
        '
        Me.llJobControl.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llJobControl.BackColor = System.Drawing.Color.White
        Me.llJobControl.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llJobControl.Location = New System.Drawing.Point(82, 221)
        Me.llJobControl.Name = "llJobControl"
        Me.llJobControl.Size = New System.Drawing.Size(174, 16)
        Me.llJobControl.TabIndex = 3
        Me.llJobControl.TabStop = True
        Me.llJobControl.Text = "Job Control Window"
        Me.ToolTip1.SetToolTip(Me.llJobControl, "Run and monitor jobs through the job control window")
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.BackColor = System.Drawing.Color.White
        Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(82, 256)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(183, 16)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "System Administration"
        Me.ToolTip1.SetToolTip(Me.LinkLabel1, "Create application domains, users, and manage your metadata")
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.Blue
        Me.LinkLabel2.BackColor = System.Drawing.Color.White
        Me.LinkLabel2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(82, 316)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(174, 16)
        Me.LinkLabel2.TabIndex = 6
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Import Sample Jobs..."
        Me.ToolTip1.SetToolTip(Me.LinkLabel2, "Import a sample job to see how it's done!")
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.Blue
        Me.LinkLabel3.BackColor = System.Drawing.Color.White
        Me.LinkLabel3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.Location = New System.Drawing.Point(82, 279)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(183, 16)
        Me.LinkLabel3.TabIndex = 5
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Job Statistics Summary Page"
        Me.ToolTip1.SetToolTip(Me.LinkLabel3, "View the job statistics summary page")
        '
        'chkShowWindow
        '
        Me.chkShowWindow.BackColor = System.Drawing.Color.Transparent
        Me.chkShowWindow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowWindow.Location = New System.Drawing.Point(56, 392)
        Me.chkShowWindow.Name = "chkShowWindow"
        Me.chkShowWindow.Size = New System.Drawing.Size(200, 16)
        Me.chkShowWindow.TabIndex = 8
        Me.chkShowWindow.Text = "Don't show this window on startup"
        Me.chkShowWindow.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(60, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 20)
        Me.Label4.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(60, 183)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 20)
        Me.Label5.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.Location = New System.Drawing.Point(60, 217)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 20)
        Me.Label7.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.Location = New System.Drawing.Point(60, 252)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 20)
        Me.Label8.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.Location = New System.Drawing.Point(60, 312)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 20)
        Me.Label9.TabIndex = 17
        '
        'HelperTree
        '
        Me.HelperTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelperTree.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelperTree.ImageIndex = 0
        Me.HelperTree.ImageList = Me.ImageList1
        Me.HelperTree.Location = New System.Drawing.Point(311, 160)
        Me.HelperTree.Name = "HelperTree"
        TreeNode1.ImageIndex = 3
        TreeNode1.Name = ""
        TreeNode1.SelectedImageIndex = 3
        TreeNode1.Text = "Job1"
        TreeNode2.ImageIndex = 3
        TreeNode2.Name = ""
        TreeNode2.SelectedImageIndex = 3
        TreeNode2.Text = "Job2"
        TreeNode3.ImageIndex = 3
        TreeNode3.Name = ""
        TreeNode3.SelectedImageIndex = 3
        TreeNode3.Text = "Job3"
        TreeNode4.ImageIndex = 3
        TreeNode4.Name = ""
        TreeNode4.SelectedImageIndex = 3
        TreeNode4.Text = "Job4"
        TreeNode5.ImageIndex = 3
        TreeNode5.Name = ""
        TreeNode5.SelectedImageIndex = 3
        TreeNode5.Text = "Job5"
        TreeNode6.ImageIndex = 4
        TreeNode6.Name = ""
        TreeNode6.SelectedImageIndex = 4
        TreeNode6.Text = "Last 5 job designs"
        TreeNode7.ImageIndex = 2
        TreeNode7.Name = ""
        TreeNode7.SelectedImageIndex = 2
        TreeNode7.Text = "Example Systems Website"
        TreeNode8.ImageIndex = 2
        TreeNode8.Name = ""
        TreeNode8.SelectedImageIndex = 2
        TreeNode8.Text = "Help System"
        TreeNode9.ImageIndex = 1
        TreeNode9.Name = ""
        TreeNode9.SelectedImageIndex = 1
        TreeNode9.Text = "Information Sources"
        Me.HelperTree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode6, TreeNode9})
        Me.HelperTree.Scrollable = False
        Me.HelperTree.SelectedImageIndex = 0
        Me.HelperTree.Size = New System.Drawing.Size(213, 181)
        Me.HelperTree.TabIndex = 7
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1010, 685)
        Me.Label1.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(400, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Example Systems, Inc."
        '
        'Label3
        '
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(60, 275)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 20)
        Me.Label3.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 653)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1010, 32)
        Me.Panel1.TabIndex = 21
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(14, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(713, 32)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Example Systems, Inc.   Copyright (c) 2000-2010"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(14, 32)
        Me.Panel2.TabIndex = 0
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(54, 112)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(274, 16)
        Me.lblDate.TabIndex = 22
        Me.lblDate.Text = "{Date}"
        '
        'HelperWindow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1010, 685)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkShowWindow)
        Me.Controls.Add(Me.HelperTree)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.llJobControl)
        Me.Controls.Add(Me.llOpen)
        Me.Controls.Add(Me.llNewJob)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HelperWindow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Start Page"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
