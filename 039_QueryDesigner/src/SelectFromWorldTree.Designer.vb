<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectFromWorldTree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectFromWorldTree))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.WorldTree = New DevExpress.XtraTreeList.TreeList
        Me.World = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.WorldTreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 217)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(292, 49)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(92, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 49)
        Me.Panel2.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(113, 14)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(32, 14)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'WorldTree
        '
        Me.WorldTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.World})
        Me.WorldTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorldTree.Location = New System.Drawing.Point(0, 0)
        Me.WorldTree.Name = "WorldTree"
        Me.WorldTree.OptionsBehavior.Editable = False
        Me.WorldTree.OptionsBehavior.ImmediateEditor = False
        Me.WorldTree.OptionsBehavior.ResizeNodes = False
        Me.WorldTree.OptionsBehavior.ShowToolTips = False
        Me.WorldTree.OptionsBehavior.UseTabKey = True
        Me.WorldTree.OptionsMenu.EnableColumnMenu = False
        Me.WorldTree.OptionsMenu.EnableFooterMenu = False
        Me.WorldTree.OptionsView.ShowHorzLines = False
        Me.WorldTree.OptionsView.ShowIndicator = False
        Me.WorldTree.OptionsView.ShowVertLines = False
        Me.WorldTree.Size = New System.Drawing.Size(292, 217)
        Me.WorldTree.StateImageList = Me.WorldTreeImages
        Me.WorldTree.TabIndex = 2
        Me.WorldTree.TreeLevelWidth = 12
        '
        'World
        '
        Me.World.Caption = "World"
        Me.World.FieldName = "World"
        Me.World.MinWidth = 27
        Me.World.Name = "World"
        Me.World.OptionsColumn.AllowEdit = False
        Me.World.OptionsColumn.AllowMove = False
        Me.World.OptionsColumn.AllowSort = False
        Me.World.OptionsColumn.ReadOnly = True
        Me.World.Visible = True
        Me.World.VisibleIndex = 0
        Me.World.Width = 92
        '
        'WorldTreeImages
        '
        Me.WorldTreeImages.ImageStream = CType(resources.GetObject("WorldTreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.WorldTreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.WorldTreeImages.Images.SetKeyName(0, "WorldFolder.gif")
        Me.WorldTreeImages.Images.SetKeyName(1, "WorldItemFolder.gif")
        Me.WorldTreeImages.Images.SetKeyName(2, "ItemDot.gif")
        Me.WorldTreeImages.Images.SetKeyName(3, "HierarchyTopLevel.gif")
        Me.WorldTreeImages.Images.SetKeyName(4, "HierarchyItem.gif")
        Me.WorldTreeImages.Images.SetKeyName(5, "RoleTopLevel.gif")
        Me.WorldTreeImages.Images.SetKeyName(6, "RoleItem.gif")
        Me.WorldTreeImages.Images.SetKeyName(7, "ConditionTopLevel.gif")
        Me.WorldTreeImages.Images.SetKeyName(8, "ConditionItem.gif")
        Me.WorldTreeImages.Images.SetKeyName(9, "bolean_field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(10, "bynary_field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(11, "calendar_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(12, "field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(13, "image_field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(14, "Number.gif")
        Me.WorldTreeImages.Images.SetKeyName(15, "String.gif")
        Me.WorldTreeImages.Images.SetKeyName(16, "maths_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(17, "pyramid_config_16.gif")
        '
        'SelectFromWorldTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.WorldTree)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectFromWorldTree"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents WorldTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents World As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents WorldTreeImages As System.Windows.Forms.ImageList
End Class
