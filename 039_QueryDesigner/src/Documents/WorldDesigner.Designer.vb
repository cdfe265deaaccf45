Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorldDesigner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorldDesigner))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.LeftFullPanel = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.PropertyGrid = New DevExpress.XtraVerticalGrid.PropertyGridControl
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.PropertyDescriptionControl1 = New DevExpress.XtraVerticalGrid.PropertyDescriptionControl
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PropertyGridPanel = New System.Windows.Forms.Panel
        Me.WorldTree = New DevExpress.XtraTreeList.TreeList
        Me.World = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SepToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.AddCalcColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddRoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SepToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WorldTreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.WorldTreeToolPanel = New DevExpress.XtraEditors.PanelControl
        Me.btnCreateCondition = New System.Windows.Forms.Button
        Me.btnCreateCalculatedColumn = New System.Windows.Forms.Button
        Me.btnRemoveNode = New System.Windows.Forms.Button
        Me.btnNewFolder = New System.Windows.Forms.Button
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Tabs = New DevExpress.XtraTab.XtraTabControl
        Me.tabDatabase = New DevExpress.XtraTab.XtraTabPage
        Me.DesignerPanel = New CyroVia.CustomControls.DesignerPanel
        Me.tbPanel = New System.Windows.Forms.Panel
        Me.Progress = New DevExpress.XtraEditors.ProgressBarControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnSyncronizeTables = New DevExpress.XtraEditors.PictureEdit
        Me.btnDBConnection = New DevExpress.XtraEditors.PictureEdit
        Me.chkShowBubbleHelp = New DevExpress.XtraEditors.CheckEdit
        Me.PictureEdit3 = New DevExpress.XtraEditors.PictureEdit
        Me.btnReverseEngineer = New DevExpress.XtraEditors.PictureEdit
        Me.tabHelp = New DevExpress.XtraTab.XtraTabPage
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.JoinLineTooltip = New DevExpress.Utils.ToolTipController(Me.components)
        Me.LeftFullPanel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PropertyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PropertyGridPanel.SuspendLayout()
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.WorldTreeToolPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorldTreeToolPanel.SuspendLayout()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabs.SuspendLayout()
        Me.tabDatabase.SuspendLayout()
        Me.DesignerPanel.SuspendLayout()
        Me.tbPanel.SuspendLayout()
        CType(Me.Progress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.btnSyncronizeTables.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDBConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowBubbleHelp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReverseEngineer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'LeftFullPanel
        '
        Me.LeftFullPanel.Controls.Add(Me.Panel3)
        Me.LeftFullPanel.Controls.Add(Me.Splitter2)
        Me.LeftFullPanel.Controls.Add(Me.PropertyGridPanel)
        Me.LeftFullPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftFullPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftFullPanel.Name = "LeftFullPanel"
        Me.LeftFullPanel.Size = New System.Drawing.Size(246, 495)
        Me.LeftFullPanel.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PropertyGrid)
        Me.Panel3.Controls.Add(Me.SplitterControl1)
        Me.Panel3.Controls.Add(Me.PropertyDescriptionControl1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 235)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(246, 260)
        Me.Panel3.TabIndex = 2
        '
        'PropertyGrid
        '
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.OptionsBehavior.CopyToClipboardWithRowHeaders = False
        Me.PropertyGrid.Size = New System.Drawing.Size(246, 179)
        Me.PropertyGrid.TabIndex = 2
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 179)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(246, 6)
        Me.SplitterControl1.TabIndex = 1
        Me.SplitterControl1.TabStop = False
        '
        'PropertyDescriptionControl1
        '
        Me.PropertyDescriptionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PropertyDescriptionControl1.Location = New System.Drawing.Point(0, 185)
        Me.PropertyDescriptionControl1.Name = "PropertyDescriptionControl1"
        Me.PropertyDescriptionControl1.PropertyGrid = Me.PropertyGrid
        Me.PropertyDescriptionControl1.Size = New System.Drawing.Size(246, 75)
        Me.PropertyDescriptionControl1.TabIndex = 0
        Me.PropertyDescriptionControl1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 225)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(246, 10)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'PropertyGridPanel
        '
        Me.PropertyGridPanel.Controls.Add(Me.WorldTree)
        Me.PropertyGridPanel.Controls.Add(Me.WorldTreeToolPanel)
        Me.PropertyGridPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PropertyGridPanel.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridPanel.Name = "PropertyGridPanel"
        Me.PropertyGridPanel.Size = New System.Drawing.Size(246, 225)
        Me.PropertyGridPanel.TabIndex = 0
        '
        'WorldTree
        '
        Me.WorldTree.AllowDrop = True
        Me.WorldTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.Silver
        Me.WorldTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.White
        Me.WorldTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.WorldTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.Silver
        Me.WorldTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WorldTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.WorldTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.World})
        Me.WorldTree.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WorldTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorldTree.Location = New System.Drawing.Point(0, 0)
        Me.WorldTree.Name = "WorldTree"
        Me.WorldTree.BeginUnboundLoad()
        Me.WorldTree.AppendNode(New Object() {"Folders"}, -1, 0, 0, 0)
        Me.WorldTree.AppendNode(New Object() {"Common Conditions"}, -1, 0, 0, 7)
        Me.WorldTree.AppendNode(New Object() {"Hierarchies"}, -1, 0, 0, 3)
        Me.WorldTree.AppendNode(New Object() {"Roles"}, -1, 0, 0, 5)
        Me.WorldTree.EndUnboundLoad()
        Me.WorldTree.OptionsBehavior.DragNodes = True
        Me.WorldTree.OptionsBehavior.Editable = False
        Me.WorldTree.OptionsBehavior.ImmediateEditor = False
        Me.WorldTree.OptionsBehavior.UseTabKey = True
        Me.WorldTree.OptionsView.ShowFocusedFrame = False
        Me.WorldTree.OptionsView.ShowHorzLines = False
        Me.WorldTree.OptionsView.ShowIndicator = False
        Me.WorldTree.OptionsView.ShowVertLines = False
        Me.WorldTree.Size = New System.Drawing.Size(246, 189)
        Me.WorldTree.StateImageList = Me.WorldTreeImages
        Me.WorldTree.TabIndex = 2
        Me.WorldTree.TreeLevelWidth = 12
        '
        'World
        '
        Me.World.Caption = "World"
        Me.World.FieldName = "World"
        Me.World.MinWidth = 45
        Me.World.Name = "World"
        Me.World.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.World.OptionsColumn.AllowSort = False
        Me.World.Visible = True
        Me.World.VisibleIndex = 0
        Me.World.Width = 92
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameToolStripMenuItem, Me.SepToolStripMenuItem1, Me.AddCalcColumnToolStripMenuItem, Me.AddConditionToolStripMenuItem, Me.AddRoleToolStripMenuItem, Me.SepToolStripMenuItem2, Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(196, 126)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'SepToolStripMenuItem1
        '
        Me.SepToolStripMenuItem1.Name = "SepToolStripMenuItem1"
        Me.SepToolStripMenuItem1.Size = New System.Drawing.Size(192, 6)
        '
        'AddCalcColumnToolStripMenuItem
        '
        Me.AddCalcColumnToolStripMenuItem.Name = "AddCalcColumnToolStripMenuItem"
        Me.AddCalcColumnToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.AddCalcColumnToolStripMenuItem.Text = "Add Calculated Column"
        '
        'AddConditionToolStripMenuItem
        '
        Me.AddConditionToolStripMenuItem.Name = "AddConditionToolStripMenuItem"
        Me.AddConditionToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.AddConditionToolStripMenuItem.Text = "Add Condition"
        '
        'AddRoleToolStripMenuItem
        '
        Me.AddRoleToolStripMenuItem.Name = "AddRoleToolStripMenuItem"
        Me.AddRoleToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.AddRoleToolStripMenuItem.Text = "Add Role"
        '
        'SepToolStripMenuItem2
        '
        Me.SepToolStripMenuItem2.Name = "SepToolStripMenuItem2"
        Me.SepToolStripMenuItem2.Size = New System.Drawing.Size(192, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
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
        '
        'WorldTreeToolPanel
        '
        Me.WorldTreeToolPanel.Controls.Add(Me.btnCreateCondition)
        Me.WorldTreeToolPanel.Controls.Add(Me.btnCreateCalculatedColumn)
        Me.WorldTreeToolPanel.Controls.Add(Me.btnRemoveNode)
        Me.WorldTreeToolPanel.Controls.Add(Me.btnNewFolder)
        Me.WorldTreeToolPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WorldTreeToolPanel.Location = New System.Drawing.Point(0, 189)
        Me.WorldTreeToolPanel.Name = "WorldTreeToolPanel"
        Me.WorldTreeToolPanel.Size = New System.Drawing.Size(246, 36)
        Me.WorldTreeToolPanel.TabIndex = 1
        '
        'btnCreateCondition
        '
        Me.btnCreateCondition.Image = CType(resources.GetObject("btnCreateCondition.Image"), System.Drawing.Image)
        Me.btnCreateCondition.Location = New System.Drawing.Point(118, 1)
        Me.btnCreateCondition.Name = "btnCreateCondition"
        Me.btnCreateCondition.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem1.Text = "Create Condition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.btnCreateCondition, SuperToolTip1)
        Me.btnCreateCondition.TabIndex = 3
        Me.btnCreateCondition.UseVisualStyleBackColor = True
        '
        'btnCreateCalculatedColumn
        '
        Me.btnCreateCalculatedColumn.Image = CType(resources.GetObject("btnCreateCalculatedColumn.Image"), System.Drawing.Image)
        Me.btnCreateCalculatedColumn.Location = New System.Drawing.Point(81, 1)
        Me.btnCreateCalculatedColumn.Name = "btnCreateCalculatedColumn"
        Me.btnCreateCalculatedColumn.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem2.Text = "Create calculated column"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Using the columns that you have available in your diagram, you can create a pre-d" & _
            "efined calculated column that will become available to all of the users. "
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me.btnCreateCalculatedColumn, SuperToolTip2)
        Me.btnCreateCalculatedColumn.TabIndex = 2
        Me.btnCreateCalculatedColumn.UseVisualStyleBackColor = True
        '
        'btnRemoveNode
        '
        Me.btnRemoveNode.Image = CType(resources.GetObject("btnRemoveNode.Image"), System.Drawing.Image)
        Me.btnRemoveNode.Location = New System.Drawing.Point(44, 1)
        Me.btnRemoveNode.Name = "btnRemoveNode"
        Me.btnRemoveNode.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem3.Text = "Delete Object"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Deletes the currently selected object from the tree. "
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.ToolTipController1.SetSuperTip(Me.btnRemoveNode, SuperToolTip3)
        Me.btnRemoveNode.TabIndex = 1
        Me.btnRemoveNode.UseVisualStyleBackColor = True
        '
        'btnNewFolder
        '
        Me.btnNewFolder.Image = CType(resources.GetObject("btnNewFolder.Image"), System.Drawing.Image)
        Me.btnNewFolder.Location = New System.Drawing.Point(7, 1)
        Me.btnNewFolder.Name = "btnNewFolder"
        Me.btnNewFolder.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem4.Text = "Add Folder"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Create a new child folder under the currently selected folder.  "
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.ToolTipController1.SetSuperTip(Me.btnNewFolder, SuperToolTip4)
        Me.btnNewFolder.TabIndex = 0
        Me.btnNewFolder.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Location = New System.Drawing.Point(246, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 495)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Tabs
        '
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.Tabs.Location = New System.Drawing.Point(254, 0)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedTabPage = Me.tabDatabase
        Me.Tabs.Size = New System.Drawing.Size(586, 495)
        Me.Tabs.TabIndex = 2
        Me.Tabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabDatabase, Me.tabHelp})
        '
        'tabDatabase
        '
        Me.tabDatabase.Controls.Add(Me.DesignerPanel)
        Me.tabDatabase.Name = "tabDatabase"
        Me.tabDatabase.Size = New System.Drawing.Size(582, 470)
        Me.tabDatabase.Text = "Database"
        '
        'DesignerPanel
        '
        Me.DesignerPanel.AllowDrop = True
        Me.DesignerPanel.AutoScroll = True
        Me.DesignerPanel.BackColor = System.Drawing.Color.White
        Me.DesignerPanel.Controls.Add(Me.tbPanel)
        Me.DesignerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerPanel.Location = New System.Drawing.Point(0, 0)
        Me.DesignerPanel.Name = "DesignerPanel"
        Me.DesignerPanel.Size = New System.Drawing.Size(582, 470)
        Me.DesignerPanel.TabIndex = 0
        '
        'tbPanel
        '
        Me.tbPanel.BackColor = System.Drawing.Color.Transparent
        Me.tbPanel.Controls.Add(Me.Progress)
        Me.tbPanel.Controls.Add(Me.Panel4)
        Me.tbPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbPanel.Location = New System.Drawing.Point(0, 0)
        Me.tbPanel.Name = "tbPanel"
        Me.tbPanel.Size = New System.Drawing.Size(582, 42)
        Me.tbPanel.TabIndex = 7
        '
        'Progress
        '
        Me.Progress.EditValue = 20
        Me.Progress.Location = New System.Drawing.Point(4, 5)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(222, 29)
        Me.Progress.TabIndex = 8
        Me.Progress.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.btnSyncronizeTables)
        Me.Panel4.Controls.Add(Me.btnDBConnection)
        Me.Panel4.Controls.Add(Me.chkShowBubbleHelp)
        Me.Panel4.Controls.Add(Me.PictureEdit3)
        Me.Panel4.Controls.Add(Me.btnReverseEngineer)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(240, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(342, 42)
        Me.Panel4.TabIndex = 7
        '
        'btnSyncronizeTables
        '
        Me.btnSyncronizeTables.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSyncronizeTables.EditValue = resources.GetObject("btnSyncronizeTables.EditValue")
        Me.btnSyncronizeTables.Location = New System.Drawing.Point(188, 1)
        Me.btnSyncronizeTables.Name = "btnSyncronizeTables"
        Me.btnSyncronizeTables.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnSyncronizeTables.Properties.Appearance.Options.UseBackColor = True
        Me.btnSyncronizeTables.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnSyncronizeTables.Size = New System.Drawing.Size(40, 40)
        ToolTipTitleItem5.Text = "Synchronize Tables"
        ToolTipItem5.Appearance.Image = CType(resources.GetObject("resource.Image4"), System.Drawing.Image)
        ToolTipItem5.Appearance.Options.UseImage = True
        ToolTipItem5.Image = CType(resources.GetObject("ToolTipItem5.Image"), System.Drawing.Image)
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = resources.GetString("ToolTipItem5.Text")
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.btnSyncronizeTables.SuperTip = SuperToolTip5
        Me.btnSyncronizeTables.TabIndex = 9
        '
        'btnDBConnection
        '
        Me.btnDBConnection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDBConnection.EditValue = resources.GetObject("btnDBConnection.EditValue")
        Me.btnDBConnection.Location = New System.Drawing.Point(119, 1)
        Me.btnDBConnection.Name = "btnDBConnection"
        Me.btnDBConnection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnDBConnection.Properties.Appearance.Options.UseBackColor = True
        Me.btnDBConnection.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnDBConnection.Size = New System.Drawing.Size(40, 40)
        ToolTipTitleItem6.Text = "Database Connection"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "View or modify the database connection properties that this World uses. "
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.btnDBConnection.SuperTip = SuperToolTip6
        Me.btnDBConnection.TabIndex = 7
        '
        'chkShowBubbleHelp
        '
        Me.chkShowBubbleHelp.EditValue = True
        Me.chkShowBubbleHelp.Location = New System.Drawing.Point(8, 3)
        Me.chkShowBubbleHelp.Name = "chkShowBubbleHelp"
        Me.chkShowBubbleHelp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.chkShowBubbleHelp.Properties.Appearance.Options.UseFont = True
        Me.chkShowBubbleHelp.Properties.Caption = "Show Join Info"
        Me.chkShowBubbleHelp.Size = New System.Drawing.Size(140, 17)
        ToolTipTitleItem7.Text = "Bubble Help"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Enables/Disables the popup bubble help in the designer"
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.chkShowBubbleHelp.SuperTip = SuperToolTip7
        Me.chkShowBubbleHelp.TabIndex = 8
        '
        'PictureEdit3
        '
        Me.PictureEdit3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit3.EditValue = resources.GetObject("PictureEdit3.EditValue")
        Me.PictureEdit3.Location = New System.Drawing.Point(295, 1)
        Me.PictureEdit3.Name = "PictureEdit3"
        Me.PictureEdit3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit3.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit3.Size = New System.Drawing.Size(40, 40)
        ToolTipTitleItem8.Text = "ER Diagrams"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = resources.GetString("ToolTipItem8.Text")
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.PictureEdit3.SuperTip = SuperToolTip8
        Me.PictureEdit3.TabIndex = 5
        '
        'btnReverseEngineer
        '
        Me.btnReverseEngineer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnReverseEngineer.EditValue = resources.GetObject("btnReverseEngineer.EditValue")
        Me.btnReverseEngineer.Location = New System.Drawing.Point(234, 1)
        Me.btnReverseEngineer.Name = "btnReverseEngineer"
        Me.btnReverseEngineer.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnReverseEngineer.Properties.Appearance.Options.UseBackColor = True
        Me.btnReverseEngineer.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnReverseEngineer.Size = New System.Drawing.Size(40, 40)
        ToolTipTitleItem9.Text = "Reverse Engineer"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "The Reverse Engineer Wizard walks you through selecting the tables from your data" & _
            "base and then reverse engineers them into the current World designer window."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        Me.btnReverseEngineer.SuperTip = SuperToolTip9
        Me.btnReverseEngineer.TabIndex = 6
        '
        'tabHelp
        '
        Me.tabHelp.Controls.Add(Me.Panel6)
        Me.tabHelp.Name = "tabHelp"
        Me.tabHelp.Size = New System.Drawing.Size(582, 470)
        Me.tabHelp.Text = "Quick Help"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(582, 470)
        Me.Panel6.TabIndex = 0
        '
        'JoinLineTooltip
        '
        Me.JoinLineTooltip.AutoPopDelay = 1000
        Me.JoinLineTooltip.ShowBeak = True
        '
        'WorldDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(840, 495)
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.LeftFullPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "WorldDesigner"
        Me.Text = "World Designer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.LeftFullPanel.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.PropertyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PropertyGridPanel.ResumeLayout(False)
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.WorldTreeToolPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorldTreeToolPanel.ResumeLayout(False)
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabs.ResumeLayout(False)
        Me.tabDatabase.ResumeLayout(False)
        Me.DesignerPanel.ResumeLayout(False)
        Me.tbPanel.ResumeLayout(False)
        CType(Me.Progress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.btnSyncronizeTables.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDBConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowBubbleHelp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReverseEngineer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LeftFullPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PropertyGridPanel As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Tabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabDatabase As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabHelp As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DesignerPanel As CyroVia.CustomControls.DesignerPanel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents WorldTreeToolPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureEdit3 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents WorldTreeImages As System.Windows.Forms.ImageList
    Friend WithEvents btnNewFolder As System.Windows.Forms.Button
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents WorldTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents World As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents btnRemoveNode As System.Windows.Forms.Button
    Friend WithEvents btnCreateCalculatedColumn As System.Windows.Forms.Button
    Friend WithEvents btnCreateCondition As System.Windows.Forms.Button
    Friend WithEvents JoinLineTooltip As DevExpress.Utils.ToolTipController
    Friend WithEvents btnReverseEngineer As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents tbPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnDBConnection As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents chkShowBubbleHelp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SepToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SepToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddCalcColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSyncronizeTables As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Progress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents AddRoleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertyGrid As DevExpress.XtraVerticalGrid.PropertyGridControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents PropertyDescriptionControl1 As DevExpress.XtraVerticalGrid.PropertyDescriptionControl

End Class
End Namespace
