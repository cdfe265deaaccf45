<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QueryGroupScheduling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QueryGroupScheduling))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.llRefresh = New System.Windows.Forms.LinkLabel()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.DirTree = New DevExpress.XtraTreeList.TreeList()
        Me.cObjects = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddQueryToNewGroupToolStripButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.lvObjects = New System.Windows.Forms.ListView()
        Me.LargeListViewImages = New System.Windows.Forms.ImageList(Me.components)
        Me.SmallListViewImages = New System.Windows.Forms.ImageList(Me.components)
        Me.LoadingCircle = New RSIUIControls.LoadingCircle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeMenu.SuspendLayout()
        CType(Me.TreeImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.Panel1)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 499)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(832, 29)
        Me.pnlBottom.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.llRefresh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(696, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(136, 29)
        Me.Panel1.TabIndex = 0
        '
        'llRefresh
        '
        Me.llRefresh.AutoSize = True
        Me.llRefresh.Location = New System.Drawing.Point(30, 8)
        Me.llRefresh.Name = "llRefresh"
        Me.llRefresh.Size = New System.Drawing.Size(70, 13)
        Me.llRefresh.TabIndex = 0
        Me.llRefresh.TabStop = True
        Me.llRefresh.Text = "Refresh View"
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.DirTree)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(184, 499)
        Me.pnlLeft.TabIndex = 1
        '
        'DirTree
        '
        Me.DirTree.AllowDrop = True
        Me.DirTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cObjects})
        Me.DirTree.ContextMenuStrip = Me.TreeMenu
        Me.DirTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirTree.Location = New System.Drawing.Point(0, 0)
        Me.DirTree.Name = "DirTree"
        Me.DirTree.OptionsBehavior.Editable = False
        Me.DirTree.OptionsBehavior.ImmediateEditor = False
        Me.DirTree.OptionsMenu.EnableColumnMenu = False
        Me.DirTree.OptionsMenu.EnableFooterMenu = False
        Me.DirTree.OptionsSelection.InvertSelection = True
        Me.DirTree.OptionsView.ShowHorzLines = False
        Me.DirTree.OptionsView.ShowIndicator = False
        Me.DirTree.OptionsView.ShowVertLines = False
        Me.DirTree.Size = New System.Drawing.Size(184, 499)
        Me.DirTree.StateImageList = Me.TreeImages
        Me.DirTree.TabIndex = 9
        '
        'cObjects
        '
        Me.cObjects.Caption = "Objects"
        Me.cObjects.FieldName = "Objects"
        Me.cObjects.MinWidth = 43
        Me.cObjects.Name = "cObjects"
        Me.cObjects.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.cObjects.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.cObjects.Visible = True
        Me.cObjects.VisibleIndex = 0
        '
        'TreeMenu
        '
        Me.TreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunToolStripMenuItem, Me.ToolStripMenuItem1, Me.AddQueryToolStripMenuItem, Me.AddQueryToNewGroupToolStripButton, Me.RemoveQueryToolStripMenuItem, Me.ToolStripMenuItem2, Me.RefreshToolStripMenuItem})
        Me.TreeMenu.Name = "TreeMenu"
        Me.TreeMenu.Size = New System.Drawing.Size(242, 126)
        '
        'RunToolStripMenuItem
        '
        Me.RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        Me.RunToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.RunToolStripMenuItem.Text = "Run"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(238, 6)
        '
        'AddQueryToolStripMenuItem
        '
        Me.AddQueryToolStripMenuItem.Name = "AddQueryToolStripMenuItem"
        Me.AddQueryToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.AddQueryToolStripMenuItem.Text = "Add Query to this Group"
        '
        'AddQueryToNewGroupToolStripButton
        '
        Me.AddQueryToNewGroupToolStripButton.Name = "AddQueryToNewGroupToolStripButton"
        Me.AddQueryToNewGroupToolStripButton.Size = New System.Drawing.Size(241, 22)
        Me.AddQueryToNewGroupToolStripButton.Text = "Add Query to a new Group"
        '
        'RemoveQueryToolStripMenuItem
        '
        Me.RemoveQueryToolStripMenuItem.Name = "RemoveQueryToolStripMenuItem"
        Me.RemoveQueryToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.RemoveQueryToolStripMenuItem.Text = "Remove Query"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(238, 6)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'TreeImages
        '
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(184, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(5, 499)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'lvObjects
        '
        Me.lvObjects.AllowColumnReorder = True
        Me.lvObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvObjects.FullRowSelect = True
        Me.lvObjects.HideSelection = False
        Me.lvObjects.LargeImageList = Me.LargeListViewImages
        Me.lvObjects.Location = New System.Drawing.Point(189, 0)
        Me.lvObjects.Name = "lvObjects"
        Me.lvObjects.Size = New System.Drawing.Size(643, 499)
        Me.lvObjects.SmallImageList = Me.SmallListViewImages
        Me.lvObjects.TabIndex = 7
        Me.lvObjects.UseCompatibleStateImageBehavior = False
        Me.lvObjects.View = System.Windows.Forms.View.Details
        '
        'LargeListViewImages
        '
        Me.LargeListViewImages.ImageStream = CType(resources.GetObject("LargeListViewImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LargeListViewImages.TransparentColor = System.Drawing.Color.Transparent
        Me.LargeListViewImages.Images.SetKeyName(0, "QueryIcon32.gif")
        '
        'SmallListViewImages
        '
        Me.SmallListViewImages.ImageStream = CType(resources.GetObject("SmallListViewImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallListViewImages.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallListViewImages.Images.SetKeyName(0, "QueryIcon16.gif")
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.BackColor = System.Drawing.Color.White
        Me.LoadingCircle.Color = System.Drawing.Color.DarkGray
        Me.LoadingCircle.InnerCircleRadius = 8
        Me.LoadingCircle.Location = New System.Drawing.Point(483, 237)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 10
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(75, 45)
        Me.LoadingCircle.SpokeThickness = 4
        Me.LoadingCircle.TabIndex = 10
        Me.LoadingCircle.Text = "LoadingCircle1"
        Me.LoadingCircle.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'QueryGroupScheduling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 528)
        Me.Controls.Add(Me.LoadingCircle)
        Me.Controls.Add(Me.lvObjects)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.pnlBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "QueryGroupScheduling"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Cube Management"
        Me.pnlBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlLeft.ResumeLayout(False)
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeMenu.ResumeLayout(False)
        CType(Me.TreeImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lvObjects As System.Windows.Forms.ListView
    Friend WithEvents LargeListViewImages As System.Windows.Forms.ImageList
    Friend WithEvents SmallListViewImages As System.Windows.Forms.ImageList
    Friend WithEvents TreeImages As DevExpress.Utils.ImageCollection
    Friend WithEvents DirTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cObjects As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents LoadingCircle As RSIUIControls.LoadingCircle
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TreeMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RunToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddQueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveQueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddQueryToNewGroupToolStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents llRefresh As System.Windows.Forms.LinkLabel
End Class
