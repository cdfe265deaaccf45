<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoleAssignment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoleAssignment))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.btnRemoveAllR = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveOneR = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectAllR = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectOneR = New DevExpress.XtraEditors.SimpleButton
        Me.slRoles = New System.Windows.Forms.ListBox
        Me.alRoles = New System.Windows.Forms.ListBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRemoveAllR
        '
        Me.btnRemoveAllR.Location = New System.Drawing.Point(198, 193)
        Me.btnRemoveAllR.Name = "btnRemoveAllR"
        Me.btnRemoveAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveAllR.TabIndex = 20
        Me.btnRemoveAllR.Text = "<<"
        '
        'btnRemoveOneR
        '
        Me.btnRemoveOneR.Location = New System.Drawing.Point(198, 164)
        Me.btnRemoveOneR.Name = "btnRemoveOneR"
        Me.btnRemoveOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveOneR.TabIndex = 19
        Me.btnRemoveOneR.Text = "<"
        '
        'btnSelectAllR
        '
        Me.btnSelectAllR.Location = New System.Drawing.Point(198, 113)
        Me.btnSelectAllR.Name = "btnSelectAllR"
        Me.btnSelectAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectAllR.TabIndex = 18
        Me.btnSelectAllR.Text = ">>"
        '
        'btnSelectOneR
        '
        Me.btnSelectOneR.Location = New System.Drawing.Point(198, 84)
        Me.btnSelectOneR.Name = "btnSelectOneR"
        Me.btnSelectOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectOneR.TabIndex = 17
        Me.btnSelectOneR.Text = ">"
        '
        'slRoles
        '
        Me.slRoles.FormattingEnabled = True
        Me.slRoles.Location = New System.Drawing.Point(244, 68)
        Me.slRoles.Name = "slRoles"
        Me.slRoles.Size = New System.Drawing.Size(166, 264)
        Me.ToolTipController1.SetSuperTip(Me.slRoles, Nothing)
        Me.slRoles.TabIndex = 14
        '
        'alRoles
        '
        Me.alRoles.FormattingEnabled = True
        Me.alRoles.Location = New System.Drawing.Point(21, 68)
        Me.alRoles.Name = "alRoles"
        Me.alRoles.Size = New System.Drawing.Size(166, 264)
        Me.ToolTipController1.SetSuperTip(Me.alRoles, Nothing)
        Me.alRoles.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label10, Nothing)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Available Roles:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(241, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label11, Nothing)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Selected Roles:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(430, 41)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 28
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(58, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 19)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "BlueSky Role"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.ToolTipController1.SetSuperTip(Me.Label1, Nothing)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(393, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Role"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Select the Roles that are allowed to access this object."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "BlueSky Administrator"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(336, 347)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(249, 347)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 29
        Me.btnOK.Text = "OK"
        '
        'RoleAssignment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 383)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnRemoveAllR)
        Me.Controls.Add(Me.btnRemoveOneR)
        Me.Controls.Add(Me.btnSelectAllR)
        Me.Controls.Add(Me.btnSelectOneR)
        Me.Controls.Add(Me.slRoles)
        Me.Controls.Add(Me.alRoles)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RoleAssignment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Role Assignment"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRemoveAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents slRoles As System.Windows.Forms.ListBox
    Friend WithEvents alRoles As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
End Class
