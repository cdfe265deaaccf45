<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PerformanceBookFilters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PerformanceBookFilters))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveAllP = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveOneP = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectAllP = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectOneP = New DevExpress.XtraEditors.SimpleButton
        Me.slProfiles = New System.Windows.Forms.ListBox
        Me.alProfiles = New System.Windows.Forms.ListBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Panel1.Size = New System.Drawing.Size(427, 41)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 39
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(54, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Performance Book Filters"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 34)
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
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem8.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Select the Roles that are allowed to access this object."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "ValtaTec Administrator"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(336, 351)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(249, 351)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 40
        Me.btnOK.Text = "OK"
        '
        'btnRemoveAllP
        '
        Me.btnRemoveAllP.Location = New System.Drawing.Point(197, 195)
        Me.btnRemoveAllP.Name = "btnRemoveAllP"
        Me.btnRemoveAllP.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveAllP.TabIndex = 49
        Me.btnRemoveAllP.Text = "<<"
        '
        'btnRemoveOneP
        '
        Me.btnRemoveOneP.Location = New System.Drawing.Point(197, 166)
        Me.btnRemoveOneP.Name = "btnRemoveOneP"
        Me.btnRemoveOneP.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveOneP.TabIndex = 48
        Me.btnRemoveOneP.Text = "<"
        '
        'btnSelectAllP
        '
        Me.btnSelectAllP.Location = New System.Drawing.Point(197, 115)
        Me.btnSelectAllP.Name = "btnSelectAllP"
        Me.btnSelectAllP.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectAllP.TabIndex = 47
        Me.btnSelectAllP.Text = ">>"
        '
        'btnSelectOneP
        '
        Me.btnSelectOneP.Location = New System.Drawing.Point(197, 86)
        Me.btnSelectOneP.Name = "btnSelectOneP"
        Me.btnSelectOneP.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectOneP.TabIndex = 46
        Me.btnSelectOneP.Text = ">"
        '
        'slProfiles
        '
        Me.slProfiles.FormattingEnabled = True
        Me.slProfiles.Location = New System.Drawing.Point(243, 70)
        Me.slProfiles.Name = "slProfiles"
        Me.slProfiles.Size = New System.Drawing.Size(166, 264)
        Me.ToolTipController1.SetSuperTip(Me.slProfiles, Nothing)
        Me.slProfiles.TabIndex = 43
        '
        'alProfiles
        '
        Me.alProfiles.FormattingEnabled = True
        Me.alProfiles.Location = New System.Drawing.Point(20, 70)
        Me.alProfiles.Name = "alProfiles"
        Me.alProfiles.Size = New System.Drawing.Size(166, 264)
        Me.ToolTipController1.SetSuperTip(Me.alProfiles, Nothing)
        Me.alProfiles.TabIndex = 42
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(92, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label13, Nothing)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "Available Profiles:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(240, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label12, Nothing)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Selected Profiles:"
        '
        'PerformanceBookFilters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(427, 388)
        Me.Controls.Add(Me.btnRemoveAllP)
        Me.Controls.Add(Me.btnRemoveOneP)
        Me.Controls.Add(Me.btnSelectAllP)
        Me.Controls.Add(Me.btnSelectOneP)
        Me.Controls.Add(Me.slProfiles)
        Me.Controls.Add(Me.alProfiles)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PerformanceBookFilters"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Performance Book Filters"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveAllP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents slProfiles As System.Windows.Forms.ListBox
    Friend WithEvents alProfiles As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
