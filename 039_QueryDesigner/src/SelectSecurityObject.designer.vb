<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSecurityObject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectSecurityObject))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.largeImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.btnCreateUser = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCreateRole = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCreateProfile = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ObjectTreePanel = New System.Windows.Forms.Panel()
        Me.DirTree = New DevExpress.XtraTreeList.TreeList()
        Me.cObjects = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LoadingCircle = New RSIUIControls.LoadingCircle()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.lvObjects = New System.Windows.Forms.ListView()
        Me.lvMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargeListViewImages = New System.Windows.Forms.ImageList(Me.components)
        Me.SmallListViewImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPanel = New System.Windows.Forms.Panel()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.largeImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ObjectTreePanel.SuspendLayout()
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lvMenu.SuspendLayout()
        Me.btnPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'largeImages
        '
        Me.largeImages.ImageSize = New System.Drawing.Size(48, 48)
        Me.largeImages.ImageStream = CType(resources.GetObject("largeImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.largeImages
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnCreateUser, Me.btnCreateRole, Me.btnCreateProfile, Me.BarButtonItem1})
        Me.BarManager1.LargeImages = Me.largeImages
        Me.BarManager1.MaxItemId = 4
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'barDockControlTop
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlTop, Nothing)
        '
        'barDockControlBottom
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlBottom, Nothing)
        '
        'barDockControlLeft
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlLeft, Nothing)
        '
        'barDockControlRight
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlRight, Nothing)
        '
        'btnCreateUser
        '
        Me.btnCreateUser.Caption = "Create User"
        Me.btnCreateUser.Hint = "Create new user"
        Me.btnCreateUser.Id = 0
        Me.btnCreateUser.ImageIndex = 0
        Me.btnCreateUser.Name = "btnCreateUser"
        ToolTipTitleItem1.Text = "Create new user"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Create a new BlueSky system user.  Once a user is created he/she can be assigned" & _
            " to a Role."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.btnCreateUser.SuperTip = SuperToolTip1
        '
        'btnCreateRole
        '
        Me.btnCreateRole.Caption = "Create Role"
        Me.btnCreateRole.Hint = "Create new Role"
        Me.btnCreateRole.Id = 1
        Me.btnCreateRole.ImageIndex = 1
        Me.btnCreateRole.Name = "btnCreateRole"
        ToolTipTitleItem2.Text = "Create New Role"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "A role is a way to group users and common security and functionality.   Once a Ro" & _
            "le is created, users can be added to that Role, and a Role can be applied to any" & _
            " of the objects in BlueSky."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.btnCreateRole.SuperTip = SuperToolTip2
        '
        'btnCreateProfile
        '
        Me.btnCreateProfile.Caption = "Profile"
        Me.btnCreateProfile.Id = 2
        Me.btnCreateProfile.ImageIndex = 2
        Me.btnCreateProfile.Name = "btnCreateProfile"
        ToolTipTitleItem3.Text = "Create Profile"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem6.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = resources.GetString("ToolTipItem6.Text")
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.btnCreateProfile.SuperTip = SuperToolTip3
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "-"
        Me.BarButtonItem1.Id = 3
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'ObjectTreePanel
        '
        Me.ObjectTreePanel.Controls.Add(Me.DirTree)
        Me.ObjectTreePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ObjectTreePanel.Location = New System.Drawing.Point(0, 0)
        Me.ObjectTreePanel.Name = "ObjectTreePanel"
        Me.ObjectTreePanel.Size = New System.Drawing.Size(191, 415)
        Me.ToolTipController1.SetSuperTip(Me.ObjectTreePanel, Nothing)
        Me.ObjectTreePanel.TabIndex = 4
        '
        'DirTree
        '
        Me.DirTree.AllowDrop = True
        Me.DirTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cObjects})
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
        Me.DirTree.Size = New System.Drawing.Size(191, 415)
        Me.DirTree.StateImageList = Me.TreeImages
        Me.DirTree.TabIndex = 8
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
        'TreeImages
        '
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.BackColor = System.Drawing.Color.White
        Me.LoadingCircle.Color = System.Drawing.Color.DarkGray
        Me.LoadingCircle.InnerCircleRadius = 8
        Me.LoadingCircle.Location = New System.Drawing.Point(365, 136)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 10
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(75, 45)
        Me.LoadingCircle.SpokeThickness = 4
        Me.ToolTipController1.SetSuperTip(Me.LoadingCircle, Nothing)
        Me.LoadingCircle.TabIndex = 9
        Me.LoadingCircle.Text = "LoadingCircle1"
        Me.LoadingCircle.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(191, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(5, 415)
        Me.ToolTipController1.SetSuperTip(Me.Splitter1, Nothing)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'lvObjects
        '
        Me.lvObjects.AllowColumnReorder = True
        Me.lvObjects.ContextMenuStrip = Me.lvMenu
        Me.lvObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvObjects.FullRowSelect = True
        Me.lvObjects.HideSelection = False
        Me.lvObjects.LargeImageList = Me.LargeListViewImages
        Me.lvObjects.Location = New System.Drawing.Point(196, 0)
        Me.lvObjects.Name = "lvObjects"
        Me.lvObjects.Size = New System.Drawing.Size(418, 366)
        Me.lvObjects.SmallImageList = Me.SmallListViewImages
        Me.lvObjects.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvObjects.StateImageList = Me.SmallListViewImages
        Me.ToolTipController1.SetSuperTip(Me.lvObjects, Nothing)
        Me.lvObjects.TabIndex = 6
        Me.lvObjects.UseCompatibleStateImageBehavior = False
        '
        'lvMenu
        '
        Me.lvMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDetailsToolStripMenuItem, Me.ViewIconsToolStripMenuItem})
        Me.lvMenu.Name = "lvMenu"
        Me.lvMenu.Size = New System.Drawing.Size(160, 48)
        Me.ToolTipController1.SetSuperTip(Me.lvMenu, Nothing)
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'ViewIconsToolStripMenuItem
        '
        Me.ViewIconsToolStripMenuItem.Name = "ViewIconsToolStripMenuItem"
        Me.ViewIconsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ViewIconsToolStripMenuItem.Text = "View Icons"
        '
        'LargeListViewImages
        '
        Me.LargeListViewImages.ImageStream = CType(resources.GetObject("LargeListViewImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LargeListViewImages.TransparentColor = System.Drawing.Color.Transparent
        Me.LargeListViewImages.Images.SetKeyName(0, "User48.gif")
        Me.LargeListViewImages.Images.SetKeyName(1, "role48.gif")
        Me.LargeListViewImages.Images.SetKeyName(2, "Profile48.gif")
        '
        'SmallListViewImages
        '
        Me.SmallListViewImages.ImageStream = CType(resources.GetObject("SmallListViewImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallListViewImages.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallListViewImages.Images.SetKeyName(0, "User16.gif")
        Me.SmallListViewImages.Images.SetKeyName(1, "Role16.gif")
        Me.SmallListViewImages.Images.SetKeyName(2, "Profile16.gif")
        '
        'btnPanel
        '
        Me.btnPanel.Controls.Add(Me.btnCancel)
        Me.btnPanel.Controls.Add(Me.btnOK)
        Me.btnPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnPanel.Location = New System.Drawing.Point(196, 366)
        Me.btnPanel.Name = "btnPanel"
        Me.btnPanel.Size = New System.Drawing.Size(418, 49)
        Me.ToolTipController1.SetSuperTip(Me.btnPanel, Nothing)
        Me.btnPanel.TabIndex = 10
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(327, 16)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(239, 16)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'SelectSecurityObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 437)
        Me.Controls.Add(Me.LoadingCircle)
        Me.Controls.Add(Me.lvObjects)
        Me.Controls.Add(Me.btnPanel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ObjectTreePanel)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SelectSecurityObject"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Select Security Object"
        CType(Me.largeImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ObjectTreePanel.ResumeLayout(False)
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lvMenu.ResumeLayout(False)
        Me.btnPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents largeImages As DevExpress.Utils.ImageCollection
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnCreateUser As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnCreateRole As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lvObjects As System.Windows.Forms.ListView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ObjectTreePanel As System.Windows.Forms.Panel
    Friend WithEvents DirTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cObjects As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents LoadingCircle As RSIUIControls.LoadingCircle
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TreeImages As DevExpress.Utils.ImageCollection
    Friend WithEvents LargeListViewImages As System.Windows.Forms.ImageList
    Friend WithEvents SmallListViewImages As System.Windows.Forms.ImageList
    Friend WithEvents lvMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents btnCreateProfile As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents btnPanel As System.Windows.Forms.Panel
  Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
End Class
