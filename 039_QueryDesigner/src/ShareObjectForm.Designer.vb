<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShareObjectForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShareObjectForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        ToolTipItem2 = New DevExpress.Utils.ToolTipItem
        ToolTipItem3 = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.lblHeader2 = New System.Windows.Forms.Label
        Me.lblHeader1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl
        Me.btnRemoveAllR = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveOneR = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectAllR = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectOneR = New DevExpress.XtraEditors.SimpleButton
        Me.slSelected = New System.Windows.Forms.ListBox
        Me.alAvailable = New System.Windows.Forms.ListBox
        Me.rdoUsersRoles = New DevExpress.XtraEditors.RadioGroup
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl
        Me.pg = New DevExpress.XtraEditors.ProgressBarControl
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.rdoUsersRoles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.pg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(430, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem3.Text = "Share"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Select the user(s) or role(s) that you want to share this with.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sharing this object only allow" & _
        "s the user to open and interact with it, but they cannot save any changes. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "BlueSky"
        SuperToolTip1.Items.Add(ToolTipTitleItem3)
        SuperToolTip1.Items.Add(ToolTipItem2)
        SuperToolTip1.Items.Add(ToolTipItem3)
        SuperToolTip1.Items.Add(ToolTipTitleItem4)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 35
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(268, 86)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl6.TabIndex = 79
        Me.LabelControl6.Text = "Selected:"
        '
        'lblHeader2
        '
        Me.lblHeader2.AutoSize = True
        Me.lblHeader2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHeader2.ForeColor = System.Drawing.Color.Black
        Me.lblHeader2.Location = New System.Drawing.Point(56, 29)
        Me.lblHeader2.Name = "lblHeader2"
        Me.lblHeader2.Size = New System.Drawing.Size(281, 13)
        Me.lblHeader2.TabIndex = 34
        Me.lblHeader2.Text = "Share your object with other users in the BlueSky system"
        '
        'lblHeader1
        '
        Me.lblHeader1.AutoSize = True
        Me.lblHeader1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHeader1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader1.ForeColor = System.Drawing.Color.Black
        Me.lblHeader1.Location = New System.Drawing.Point(54, 4)
        Me.lblHeader1.Name = "lblHeader1"
        Me.lblHeader1.Size = New System.Drawing.Size(100, 19)
        Me.lblHeader1.TabIndex = 20
        Me.lblHeader1.Text = "Share Object"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 0
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(13, 85)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl5.TabIndex = 78
        Me.LabelControl5.Text = "Available:"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(13, 59)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(303, 13)
        Me.lblDescription.TabIndex = 77
        Me.lblDescription.Text = "Select the Users / Roles you would like to share this object with"
        '
        'btnRemoveAllR
        '
        Me.btnRemoveAllR.Location = New System.Drawing.Point(218, 243)
        Me.btnRemoveAllR.Name = "btnRemoveAllR"
        Me.btnRemoveAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveAllR.TabIndex = 74
        Me.btnRemoveAllR.Text = "<<"
        '
        'btnRemoveOneR
        '
        Me.btnRemoveOneR.Location = New System.Drawing.Point(218, 214)
        Me.btnRemoveOneR.Name = "btnRemoveOneR"
        Me.btnRemoveOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveOneR.TabIndex = 73
        Me.btnRemoveOneR.Text = "<"
        '
        'btnSelectAllR
        '
        Me.btnSelectAllR.Location = New System.Drawing.Point(218, 163)
        Me.btnSelectAllR.Name = "btnSelectAllR"
        Me.btnSelectAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectAllR.TabIndex = 72
        Me.btnSelectAllR.Text = ">>"
        '
        'btnSelectOneR
        '
        Me.btnSelectOneR.Location = New System.Drawing.Point(218, 134)
        Me.btnSelectOneR.Name = "btnSelectOneR"
        Me.btnSelectOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectOneR.TabIndex = 71
        Me.btnSelectOneR.Text = ">"
        '
        'slSelected
        '
        Me.slSelected.FormattingEnabled = True
        Me.slSelected.Location = New System.Drawing.Point(268, 102)
        Me.slSelected.Name = "slSelected"
        Me.slSelected.Size = New System.Drawing.Size(191, 277)
        Me.slSelected.TabIndex = 75
        '
        'alAvailable
        '
        Me.alAvailable.FormattingEnabled = True
        Me.alAvailable.Location = New System.Drawing.Point(13, 102)
        Me.alAvailable.Name = "alAvailable"
        Me.alAvailable.Size = New System.Drawing.Size(191, 277)
        Me.alAvailable.TabIndex = 70
        '
        'rdoUsersRoles
        '
        Me.rdoUsersRoles.EditValue = "Users"
        Me.rdoUsersRoles.Location = New System.Drawing.Point(67, 82)
        Me.rdoUsersRoles.Margin = New System.Windows.Forms.Padding(0)
        Me.rdoUsersRoles.Name = "rdoUsersRoles"
        Me.rdoUsersRoles.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoUsersRoles.Properties.Appearance.Options.UseBackColor = True
        Me.rdoUsersRoles.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoUsersRoles.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Users", "Users"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Roles", "Roles")})
        Me.rdoUsersRoles.Size = New System.Drawing.Size(130, 18)
        Me.rdoUsersRoles.TabIndex = 76
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblStatus)
        Me.Panel2.Controls.Add(Me.pg)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 390)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(470, 50)
        Me.Panel2.TabIndex = 69
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(13, 7)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(82, 13)
        Me.lblStatus.TabIndex = 78
        Me.lblStatus.Text = "Sending Emails..."
        Me.lblStatus.Visible = False
        '
        'pg
        '
        Me.pg.Location = New System.Drawing.Point(12, 25)
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(249, 18)
        Me.pg.TabIndex = 1
        Me.pg.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(287, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(183, 50)
        Me.Panel3.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(8, 14)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 40
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(95, 14)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblHeader2)
        Me.Panel1.Controls.Add(Me.lblHeader1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(470, 50)
        Me.Panel1.TabIndex = 68
        '
        'ShareObjectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 440)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.btnRemoveAllR)
        Me.Controls.Add(Me.btnRemoveOneR)
        Me.Controls.Add(Me.btnSelectAllR)
        Me.Controls.Add(Me.btnSelectOneR)
        Me.Controls.Add(Me.slSelected)
        Me.Controls.Add(Me.alAvailable)
        Me.Controls.Add(Me.rdoUsersRoles)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShareObjectForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Share"
        CType(Me.rdoUsersRoles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHeader2 As System.Windows.Forms.Label
    Friend WithEvents lblHeader1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRemoveAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents slSelected As System.Windows.Forms.ListBox
    Friend WithEvents alAvailable As System.Windows.Forms.ListBox
    Friend WithEvents rdoUsersRoles As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pg As DevExpress.XtraEditors.ProgressBarControl
End Class
