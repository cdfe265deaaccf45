<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlueSkyOlapShares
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlueSkyOlapShares))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.btnRemoveAllR = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRemoveOneR = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSelectAllR = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSelectOneR = New DevExpress.XtraEditors.SimpleButton()
        Me.slSelected = New System.Windows.Forms.ListBox()
        Me.alAvailable = New System.Windows.Forms.ListBox()
        Me.rdoUsersRoles = New DevExpress.XtraEditors.RadioGroup()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.rdoUsersRoles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 388)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(472, 37)
        Me.Panel2.TabIndex = 44
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(289, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(183, 37)
        Me.Panel3.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(8, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 40
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(95, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 40)
        Me.Panel1.TabIndex = 43
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(430, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Share Workbook"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Select the user(s) or role(s) that you want to share this workbook with.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sharing " & _
            "a workbook only allows the user to open and interact with the reports, but they " & _
            "cannot save any changes. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(297, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Share your workbook with other users in the BlueSky system"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(54, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(126, 19)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Share Workbook"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 0
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(268, 86)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl6.TabIndex = 67
        Me.LabelControl6.Text = "Selected:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(13, 85)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl5.TabIndex = 66
        Me.LabelControl5.Text = "Available:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(13, 55)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(321, 13)
        Me.LabelControl4.TabIndex = 65
        Me.LabelControl4.Text = "Select the Users / Roles you would like to share this Workbook with"
        '
        'btnRemoveAllR
        '
        Me.btnRemoveAllR.Location = New System.Drawing.Point(218, 243)
        Me.btnRemoveAllR.Name = "btnRemoveAllR"
        Me.btnRemoveAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveAllR.TabIndex = 62
        Me.btnRemoveAllR.Text = "<<"
        '
        'btnRemoveOneR
        '
        Me.btnRemoveOneR.Location = New System.Drawing.Point(218, 214)
        Me.btnRemoveOneR.Name = "btnRemoveOneR"
        Me.btnRemoveOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveOneR.TabIndex = 61
        Me.btnRemoveOneR.Text = "<"
        '
        'btnSelectAllR
        '
        Me.btnSelectAllR.Location = New System.Drawing.Point(218, 163)
        Me.btnSelectAllR.Name = "btnSelectAllR"
        Me.btnSelectAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectAllR.TabIndex = 60
        Me.btnSelectAllR.Text = ">>"
        '
        'btnSelectOneR
        '
        Me.btnSelectOneR.Location = New System.Drawing.Point(218, 134)
        Me.btnSelectOneR.Name = "btnSelectOneR"
        Me.btnSelectOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectOneR.TabIndex = 59
        Me.btnSelectOneR.Text = ">"
        '
        'slSelected
        '
        Me.slSelected.FormattingEnabled = True
        Me.slSelected.Location = New System.Drawing.Point(268, 102)
        Me.slSelected.Name = "slSelected"
        Me.slSelected.Size = New System.Drawing.Size(191, 277)
        Me.slSelected.TabIndex = 63
        '
        'alAvailable
        '
        Me.alAvailable.FormattingEnabled = True
        Me.alAvailable.Location = New System.Drawing.Point(13, 102)
        Me.alAvailable.Name = "alAvailable"
        Me.alAvailable.Size = New System.Drawing.Size(191, 277)
        Me.alAvailable.TabIndex = 58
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
        Me.rdoUsersRoles.TabIndex = 64
        '
        'BlueSkyOlapShares
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 425)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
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
        Me.Name = "BlueSkyOlapShares"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Share"
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.rdoUsersRoles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRemoveAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents slSelected As System.Windows.Forms.ListBox
    Friend WithEvents alAvailable As System.Windows.Forms.ListBox
    Friend WithEvents rdoUsersRoles As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController

End Class
