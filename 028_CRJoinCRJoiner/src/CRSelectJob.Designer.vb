Partial Class CRSelectJob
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents cboAppDomain As System.Windows.Forms.ComboBox
    Friend WithEvents lblAppDomain As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesignName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TreeListImages As System.Windows.Forms.ImageList
    Friend WithEvents ButtonImages As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoRunWait As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rdoRunNoWait As System.Windows.Forms.RadioButton
    Friend WithEvents btnHelp As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CRSelectJob))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.TreeListImages = New System.Windows.Forms.ImageList(Me.components)
        Me.cboAppDomain = New System.Windows.Forms.ComboBox
        Me.lblAppDomain = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnHelp = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDesignName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtFolderPath = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoRunWait = New System.Windows.Forms.RadioButton
        Me.rdoRunNoWait = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(337, 483)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(425, 483)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.TreeListImages
        Me.TreeView1.Location = New System.Drawing.Point(12, 148)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 1
        Me.TreeView1.Size = New System.Drawing.Size(488, 324)
        Me.TreeView1.TabIndex = 3
        '
        'TreeListImages
        '
        Me.TreeListImages.ImageStream = CType(resources.GetObject("TreeListImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeListImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeListImages.Images.SetKeyName(0, "")
        Me.TreeListImages.Images.SetKeyName(1, "")
        Me.TreeListImages.Images.SetKeyName(2, "")
        '
        'cboAppDomain
        '
        Me.cboAppDomain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppDomain.Location = New System.Drawing.Point(12, 84)
        Me.cboAppDomain.Name = "cboAppDomain"
        Me.cboAppDomain.Size = New System.Drawing.Size(296, 21)
        Me.cboAppDomain.TabIndex = 0
        '
        'lblAppDomain
        '
        Me.lblAppDomain.BackColor = System.Drawing.Color.Transparent
        Me.lblAppDomain.Location = New System.Drawing.Point(12, 64)
        Me.lblAppDomain.Name = "lblAppDomain"
        Me.lblAppDomain.Size = New System.Drawing.Size(292, 16)
        Me.lblAppDomain.TabIndex = 5
        Me.lblAppDomain.Text = "Application Domain"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.lblName)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(510, 48)
        Me.Panel1.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(144, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(296, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Select a BlueSky Integration Studio job to run"
        '
        'btnHelp
        '
        Me.btnHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(471, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(35, 44)
        Me.btnHelp.TabIndex = 3
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Black
        Me.lblName.Location = New System.Drawing.Point(72, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(64, 16)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Run Job:"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 44)
        Me.Label3.TabIndex = 0
        '
        'txtDesignName
        '
        Me.txtDesignName.Location = New System.Drawing.Point(0, 495)
        Me.txtDesignName.MaxLength = 50
        Me.txtDesignName.Name = "txtDesignName"
        Me.txtDesignName.Size = New System.Drawing.Size(100, 20)
        Me.txtDesignName.TabIndex = 10
        Me.txtDesignName.Visible = False
        Me.txtDesignName.WordWrap = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(0, 475)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Design Name:"
        Me.Label1.Visible = False
        '
        'ButtonImages
        '
        Me.ButtonImages.ImageStream = CType(resources.GetObject("ButtonImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ButtonImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ButtonImages.Images.SetKeyName(0, "")
        '
        'txtFolderPath
        '
        Me.txtFolderPath.Location = New System.Drawing.Point(108, 495)
        Me.txtFolderPath.MaxLength = 1024
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.Size = New System.Drawing.Size(92, 20)
        Me.txtFolderPath.TabIndex = 11
        Me.txtFolderPath.Visible = False
        Me.txtFolderPath.WordWrap = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(108, 475)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Folder:"
        Me.Label2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoRunWait)
        Me.GroupBox1.Controls.Add(Me.rdoRunNoWait)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(320, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 80)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Run Type"
        '
        'rdoRunWait
        '
        Me.rdoRunWait.Checked = True
        Me.rdoRunWait.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoRunWait.Location = New System.Drawing.Point(12, 24)
        Me.rdoRunWait.Name = "rdoRunWait"
        Me.rdoRunWait.Size = New System.Drawing.Size(160, 24)
        Me.rdoRunWait.TabIndex = 1
        Me.rdoRunWait.TabStop = True
        Me.rdoRunWait.Text = "Run - Wait for completion"
        '
        'rdoRunNoWait
        '
        Me.rdoRunNoWait.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoRunNoWait.Location = New System.Drawing.Point(12, 48)
        Me.rdoRunNoWait.Name = "rdoRunNoWait"
        Me.rdoRunNoWait.Size = New System.Drawing.Size(160, 24)
        Me.rdoRunNoWait.TabIndex = 2
        Me.rdoRunNoWait.Text = "Run - Do not wait"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(209, 487)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 16)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "<<  HIDDEN FIELDS"
        Me.Label5.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(292, 16)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Jobs:"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "VISHelp.chm"
        '
        'CRSelectJob
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(510, 518)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFolderPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDesignName)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblAppDomain)
        Me.Controls.Add(Me.cboAppDomain)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Creating_a_batch_job.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CRSelectJob"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Server Designs"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
