Partial Public Class Admin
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llFileStructureMetaData As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Admin))
        Me.Label1 = New System.Windows.Forms.Label
        Me.llFileStructureMetaData = New System.Windows.Forms.LinkLabel
        Me.llAppDomains = New System.Windows.Forms.LinkLabel
        Me.lblAppDomains = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblUserAdmin = New System.Windows.Forms.Label
        Me.llCodeStore = New System.Windows.Forms.LinkLabel
        Me.lblCodeStore = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoOnAppStartupStartWindow = New DevExpress.XtraEditors.RadioGroup
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.rdoObjectDoubleClick = New DevExpress.XtraEditors.RadioGroup
        Me.GroupBox1.SuspendLayout()
        CType(Me.rdoOnAppStartupStartWindow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoObjectDoubleClick.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(44, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 80)
        Me.Label1.TabIndex = 0
        '
        'llFileStructureMetaData
        '
        Me.llFileStructureMetaData.BackColor = System.Drawing.Color.Transparent
        Me.llFileStructureMetaData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llFileStructureMetaData.ForeColor = System.Drawing.Color.SlateBlue
        Me.llFileStructureMetaData.LinkColor = System.Drawing.Color.SlateBlue
        Me.llFileStructureMetaData.Location = New System.Drawing.Point(40, 248)
        Me.llFileStructureMetaData.Name = "llFileStructureMetaData"
        Me.llFileStructureMetaData.Size = New System.Drawing.Size(120, 16)
        Me.llFileStructureMetaData.TabIndex = 1
        Me.llFileStructureMetaData.TabStop = True
        Me.llFileStructureMetaData.Text = "Metadata Manager"
        Me.llFileStructureMetaData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.llFileStructureMetaData.VisitedLinkColor = System.Drawing.Color.SlateBlue
        '
        'llAppDomains
        '
        Me.llAppDomains.BackColor = System.Drawing.Color.Transparent
        Me.llAppDomains.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llAppDomains.ForeColor = System.Drawing.Color.SlateBlue
        Me.llAppDomains.LinkColor = System.Drawing.Color.SlateBlue
        Me.llAppDomains.Location = New System.Drawing.Point(36, 122)
        Me.llAppDomains.Name = "llAppDomains"
        Me.llAppDomains.Size = New System.Drawing.Size(120, 16)
        Me.llAppDomains.TabIndex = 3
        Me.llAppDomains.TabStop = True
        Me.llAppDomains.Text = "Application Domains"
        Me.llAppDomains.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.llAppDomains.VisitedLinkColor = System.Drawing.Color.SlateBlue
        '
        'lblAppDomains
        '
        Me.lblAppDomains.BackColor = System.Drawing.Color.Transparent
        Me.lblAppDomains.Image = CType(resources.GetObject("lblAppDomains.Image"), System.Drawing.Image)
        Me.lblAppDomains.Location = New System.Drawing.Point(44, 40)
        Me.lblAppDomains.Name = "lblAppDomains"
        Me.lblAppDomains.Size = New System.Drawing.Size(112, 80)
        Me.lblAppDomains.TabIndex = 4
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.SlateBlue
        Me.LinkLabel1.LinkColor = System.Drawing.Color.SlateBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(44, 380)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 16)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "User / Roles"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.SlateBlue
        '
        'lblUserAdmin
        '
        Me.lblUserAdmin.BackColor = System.Drawing.Color.Transparent
        Me.lblUserAdmin.Image = CType(resources.GetObject("lblUserAdmin.Image"), System.Drawing.Image)
        Me.lblUserAdmin.Location = New System.Drawing.Point(48, 296)
        Me.lblUserAdmin.Name = "lblUserAdmin"
        Me.lblUserAdmin.Size = New System.Drawing.Size(112, 80)
        Me.lblUserAdmin.TabIndex = 6
        '
        'llCodeStore
        '
        Me.llCodeStore.BackColor = System.Drawing.Color.Transparent
        Me.llCodeStore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llCodeStore.ForeColor = System.Drawing.Color.SlateBlue
        Me.llCodeStore.LinkColor = System.Drawing.Color.SlateBlue
        Me.llCodeStore.Location = New System.Drawing.Point(48, 518)
        Me.llCodeStore.Name = "llCodeStore"
        Me.llCodeStore.Size = New System.Drawing.Size(120, 16)
        Me.llCodeStore.TabIndex = 9
        Me.llCodeStore.TabStop = True
        Me.llCodeStore.Text = "Code Store Functions"
        Me.llCodeStore.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.llCodeStore.VisitedLinkColor = System.Drawing.Color.SlateBlue
        '
        'lblCodeStore
        '
        Me.lblCodeStore.BackColor = System.Drawing.Color.Transparent
        Me.lblCodeStore.Image = CType(resources.GetObject("lblCodeStore.Image"), System.Drawing.Image)
        Me.lblCodeStore.Location = New System.Drawing.Point(46, 426)
        Me.lblCodeStore.Name = "lblCodeStore"
        Me.lblCodeStore.Size = New System.Drawing.Size(120, 88)
        Me.lblCodeStore.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SlateBlue
        Me.Label2.Location = New System.Drawing.Point(215, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(375, 90)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SlateBlue
        Me.Label3.Location = New System.Drawing.Point(215, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(388, 67)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.SlateBlue
        Me.Label4.Location = New System.Drawing.Point(215, 309)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(375, 67)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Here you can create and manage users that have access to the BlueSky Integration" & _
            " Studio system.  You can also give them access  to certain roles and Application " & _
            "Domains." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SlateBlue
        Me.Label5.Location = New System.Drawing.Point(215, 438)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(388, 107)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoOnAppStartupStartWindow)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.rdoObjectDoubleClick)
        Me.GroupBox1.Location = New System.Drawing.Point(665, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(302, 288)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "System Options"
        '
        'rdoOnAppStartupStartWindow
        '
        Me.rdoOnAppStartupStartWindow.EditValue = 0
        Me.rdoOnAppStartupStartWindow.Location = New System.Drawing.Point(13, 132)
        Me.rdoOnAppStartupStartWindow.Name = "rdoOnAppStartupStartWindow"
        Me.rdoOnAppStartupStartWindow.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Open the Start up window"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Hide the Start up window")})
        Me.rdoOnAppStartupStartWindow.Size = New System.Drawing.Size(277, 50)
        Me.rdoOnAppStartupStartWindow.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SlateBlue
        Me.Label7.Location = New System.Drawing.Point(13, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "On application start up:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SlateBlue
        Me.Label6.Location = New System.Drawing.Point(13, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(244, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Double-clicking an object in the designer:"
        '
        'rdoObjectDoubleClick
        '
        Me.rdoObjectDoubleClick.EditValue = 0
        Me.rdoObjectDoubleClick.Location = New System.Drawing.Point(13, 45)
        Me.rdoObjectDoubleClick.Name = "rdoObjectDoubleClick"
        Me.rdoObjectDoubleClick.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Opens the Column Layout Wizard"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Opens the Properties window")})
        Me.rdoObjectDoubleClick.Size = New System.Drawing.Size(277, 50)
        Me.rdoObjectDoubleClick.TabIndex = 0
        '
        'Admin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(984, 599)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.llCodeStore)
        Me.Controls.Add(Me.lblCodeStore)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblUserAdmin)
        Me.Controls.Add(Me.lblAppDomains)
        Me.Controls.Add(Me.llAppDomains)
        Me.Controls.Add(Me.llFileStructureMetaData)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Admin"
        Me.ShowInTaskbar = False
        Me.Text = "Administrator"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.rdoOnAppStartupStartWindow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoObjectDoubleClick.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents llAppDomains As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAppDomains As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUserAdmin As System.Windows.Forms.Label
    Friend WithEvents llCodeStore As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rdoObjectDoubleClick As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rdoOnAppStartupStartWindow As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblCodeStore As System.Windows.Forms.Label

End Class
