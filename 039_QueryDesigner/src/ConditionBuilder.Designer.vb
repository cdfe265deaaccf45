Partial Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConditionBuilder))
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.WorldTreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboShowSQLAs = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.WorldTree = New DevExpress.XtraTreeList.TreeList()
        Me.World = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.EditorPanel = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboConditionType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnGetValues = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSetToOR = New System.Windows.Forms.Button()
        Me.btnSetToAND = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnRemoveCondition = New System.Windows.Forms.Button()
        Me.btnCreateCondition = New System.Windows.Forms.Button()
        Me.cdTree = New DevExpress.XtraTreeList.TreeList()
        Me.cColumnName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ColumnsContainer = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.cOperator = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cboOperators = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.cValue1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Value1PopupContainer = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.cValue2 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Value2PopupContainer = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ANDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ORToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetFieldValuesFromDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cboColumns = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.cboColumnNames = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.ConditionTreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.btnParameterWizard = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.cboConditionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.cdTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnsContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOperators, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Value1PopupContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Value2PopupContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.cboColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboColumnNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cboShowSQLAs)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 509)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(869, 35)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Show SQL as:"
        Me.Label1.Visible = False
        '
        'cboShowSQLAs
        '
        Me.cboShowSQLAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShowSQLAs.FormattingEnabled = True
        Me.cboShowSQLAs.Items.AddRange(New Object() {"Actual", "Metadata"})
        Me.cboShowSQLAs.Location = New System.Drawing.Point(90, 9)
        Me.cboShowSQLAs.Name = "cboShowSQLAs"
        Me.cboShowSQLAs.Size = New System.Drawing.Size(83, 21)
        Me.cboShowSQLAs.TabIndex = 1
        Me.cboShowSQLAs.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(692, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(177, 35)
        Me.Panel4.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(9, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(90, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'WorldTree
        '
        Me.WorldTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.World})
        Me.WorldTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.WorldTree.Location = New System.Drawing.Point(0, 0)
        Me.WorldTree.Name = "WorldTree"
        Me.WorldTree.OptionsBehavior.DragNodes = True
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
        Me.WorldTree.Size = New System.Drawing.Size(169, 509)
        Me.WorldTree.StateImageList = Me.WorldTreeImages
        Me.WorldTree.TabIndex = 1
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
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(169, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 509)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'EditorPanel
        '
        Me.EditorPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.EditorPanel.Location = New System.Drawing.Point(175, 359)
        Me.EditorPanel.Name = "EditorPanel"
        Me.EditorPanel.Size = New System.Drawing.Size(694, 150)
        Me.EditorPanel.TabIndex = 3
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(175, 353)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(694, 6)
        Me.Splitter2.TabIndex = 4
        Me.Splitter2.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnParameterWizard)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.cboConditionType)
        Me.Panel3.Controls.Add(Me.btnGetValues)
        Me.Panel3.Controls.Add(Me.btnMoveDown)
        Me.Panel3.Controls.Add(Me.btnMoveUp)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.btnSetToOR)
        Me.Panel3.Controls.Add(Me.btnSetToAND)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.btnRemoveCondition)
        Me.Panel3.Controls.Add(Me.btnCreateCondition)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(175, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(694, 43)
        Me.Panel3.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(458, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Condition Type:"
        '
        'cboConditionType
        '
        Me.cboConditionType.EditValue = "WHERE"
        Me.cboConditionType.Location = New System.Drawing.Point(544, 12)
        Me.cboConditionType.Name = "cboConditionType"
        Me.cboConditionType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboConditionType.Properties.Items.AddRange(New Object() {"WHERE", "HAVING"})
        Me.cboConditionType.Size = New System.Drawing.Size(78, 20)
        Me.cboConditionType.TabIndex = 13
        '
        'btnGetValues
        '
        Me.btnGetValues.Image = CType(resources.GetObject("btnGetValues.Image"), System.Drawing.Image)
        Me.btnGetValues.Location = New System.Drawing.Point(350, 4)
        Me.btnGetValues.Name = "btnGetValues"
        Me.btnGetValues.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem1.Text = "Get Values"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Gets a list of the distinct values for the current condition column"
        SuperToolTip3.Items.Add(ToolTipTitleItem1)
        SuperToolTip3.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me.btnGetValues, SuperToolTip3)
        Me.btnGetValues.TabIndex = 12
        Me.btnGetValues.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(291, 4)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem2.Text = "Move Condition Down"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Moves the currently selected condition down in the conditions list"
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        SuperToolTip1.Items.Add(ToolTipItem3)
        Me.ToolTipController1.SetSuperTip(Me.btnMoveDown, SuperToolTip1)
        Me.btnMoveDown.TabIndex = 11
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(250, 4)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem3.Text = "Move Condition Up"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Moves the currently selected condition up in the conditions list"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem4)
        Me.ToolTipController1.SetSuperTip(Me.btnMoveUp, SuperToolTip2)
        Me.btnMoveUp.TabIndex = 10
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(635, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(59, 43)
        Me.Panel5.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(15, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem4.Text = "Condition Builder Help"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Drag items from the world tree into the conditions builder, or click the New Cond" & _
            "ition button. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sele" & _
            "ct the item you would like to place a condition on and define it's rules. "
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem5)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip4)
        Me.Label2.TabIndex = 0
        '
        'btnSetToOR
        '
        Me.btnSetToOR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSetToOR.Location = New System.Drawing.Point(193, 4)
        Me.btnSetToOR.Name = "btnSetToOR"
        Me.btnSetToOR.Size = New System.Drawing.Size(40, 35)
        ToolTipTitleItem5.Text = "Change to OR operator"
        ToolTipItem6.Appearance.Image = CType(resources.GetObject("resource.Image4"), System.Drawing.Image)
        ToolTipItem6.Appearance.Options.UseImage = True
        ToolTipItem6.Image = CType(resources.GetObject("ToolTipItem6.Image"), System.Drawing.Image)
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Changes the currently selected condition value to the logical operator OR"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem6)
        Me.ToolTipController1.SetSuperTip(Me.btnSetToOR, SuperToolTip5)
        Me.btnSetToOR.TabIndex = 8
        Me.btnSetToOR.Text = "OR"
        Me.btnSetToOR.UseVisualStyleBackColor = True
        '
        'btnSetToAND
        '
        Me.btnSetToAND.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetToAND.Location = New System.Drawing.Point(148, 4)
        Me.btnSetToAND.Name = "btnSetToAND"
        Me.btnSetToAND.Size = New System.Drawing.Size(40, 35)
        ToolTipTitleItem6.Text = "Change to AND operator"
        ToolTipItem7.Appearance.Image = CType(resources.GetObject("resource.Image5"), System.Drawing.Image)
        ToolTipItem7.Appearance.Options.UseImage = True
        ToolTipItem7.Image = CType(resources.GetObject("ToolTipItem7.Image"), System.Drawing.Image)
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Changes the currently selected condition value to the logical operator AND"
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem7)
        Me.ToolTipController1.SetSuperTip(Me.btnSetToAND, SuperToolTip6)
        Me.btnSetToAND.TabIndex = 7
        Me.btnSetToAND.Text = "AND"
        Me.btnSetToAND.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSetToAND.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(94, 4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem7.Text = "Refresh Condition"
        ToolTipItem8.Appearance.Image = CType(resources.GetObject("resource.Image6"), System.Drawing.Image)
        ToolTipItem8.Appearance.Options.UseImage = True
        ToolTipItem8.Image = CType(resources.GetObject("ToolTipItem8.Image"), System.Drawing.Image)
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Forces a refresh of the SQL below which is generated automatically from the condi" & _
            "tion builder above."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem8)
        Me.ToolTipController1.SetSuperTip(Me.btnRefresh, SuperToolTip7)
        Me.btnRefresh.TabIndex = 6
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnRemoveCondition
        '
        Me.btnRemoveCondition.Image = CType(resources.GetObject("btnRemoveCondition.Image"), System.Drawing.Image)
        Me.btnRemoveCondition.Location = New System.Drawing.Point(53, 3)
        Me.btnRemoveCondition.Name = "btnRemoveCondition"
        Me.btnRemoveCondition.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem8.Text = "Remove Condition Value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem9.Appearance.Image = CType(resources.GetObject("resource.Image7"), System.Drawing.Image)
        ToolTipItem9.Appearance.Options.UseImage = True
        ToolTipItem9.Image = CType(resources.GetObject("ToolTipItem9.Image"), System.Drawing.Image)
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Removes the currently selected condition value"
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem9)
        Me.ToolTipController1.SetSuperTip(Me.btnRemoveCondition, SuperToolTip8)
        Me.btnRemoveCondition.TabIndex = 5
        Me.btnRemoveCondition.UseVisualStyleBackColor = True
        '
        'btnCreateCondition
        '
        Me.btnCreateCondition.Image = CType(resources.GetObject("btnCreateCondition.Image"), System.Drawing.Image)
        Me.btnCreateCondition.Location = New System.Drawing.Point(11, 4)
        Me.btnCreateCondition.Name = "btnCreateCondition"
        Me.btnCreateCondition.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem9.Text = "Create Condition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem10.Appearance.Image = CType(resources.GetObject("resource.Image8"), System.Drawing.Image)
        ToolTipItem10.Appearance.Options.UseImage = True
        ToolTipItem10.Image = CType(resources.GetObject("ToolTipItem10.Image"), System.Drawing.Image)
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Creates a new condition value"
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem10)
        Me.ToolTipController1.SetSuperTip(Me.btnCreateCondition, SuperToolTip9)
        Me.btnCreateCondition.TabIndex = 4
        Me.btnCreateCondition.UseVisualStyleBackColor = True
        '
        'cdTree
        '
        Me.cdTree.AllowDrop = True
        Me.cdTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cColumnName, Me.cOperator, Me.cValue1, Me.cValue2})
        Me.cdTree.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cdTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cdTree.Location = New System.Drawing.Point(175, 43)
        Me.cdTree.Name = "cdTree"
        Me.cdTree.OptionsBehavior.AutoFocusNewNode = True
        Me.cdTree.OptionsBehavior.DragNodes = True
        Me.cdTree.OptionsBehavior.EnterMovesNextColumn = True
        Me.cdTree.OptionsMenu.EnableColumnMenu = False
        Me.cdTree.OptionsMenu.EnableFooterMenu = False
        Me.cdTree.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.cboOperators, Me.cboColumns, Me.cboColumnNames, Me.ColumnsContainer, Me.Value1PopupContainer, Me.Value2PopupContainer})
        Me.cdTree.SelectImageList = Me.ConditionTreeImages
        Me.cdTree.Size = New System.Drawing.Size(694, 310)
        Me.cdTree.StateImageList = Me.ConditionTreeImages
        Me.cdTree.TabIndex = 6
        '
        'cColumnName
        '
        Me.cColumnName.Caption = "ColumnName"
        Me.cColumnName.ColumnEdit = Me.ColumnsContainer
        Me.cColumnName.FieldName = "ColumnName"
        Me.cColumnName.MinWidth = 93
        Me.cColumnName.Name = "cColumnName"
        Me.cColumnName.OptionsColumn.AllowMove = False
        Me.cColumnName.OptionsColumn.AllowSort = False
        Me.cColumnName.OptionsColumn.ShowInCustomizationForm = False
        Me.cColumnName.Visible = True
        Me.cColumnName.VisibleIndex = 0
        Me.cColumnName.Width = 276
        '
        'ColumnsContainer
        '
        Me.ColumnsContainer.AutoHeight = False
        Me.ColumnsContainer.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ColumnsContainer.Name = "ColumnsContainer"
        Me.ColumnsContainer.PopupFormMinSize = New System.Drawing.Size(300, 0)
        '
        'cOperator
        '
        Me.cOperator.Caption = "Operator"
        Me.cOperator.ColumnEdit = Me.cboOperators
        Me.cOperator.FieldName = "Operator"
        Me.cOperator.Name = "cOperator"
        Me.cOperator.OptionsColumn.AllowSort = False
        Me.cOperator.Visible = True
        Me.cOperator.VisibleIndex = 1
        Me.cOperator.Width = 89
        '
        'cboOperators
        '
        Me.cboOperators.AutoHeight = False
        Me.cboOperators.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOperators.Name = "cboOperators"
        '
        'cValue1
        '
        Me.cValue1.Caption = "Value1"
        Me.cValue1.ColumnEdit = Me.Value1PopupContainer
        Me.cValue1.FieldName = "Value1"
        Me.cValue1.Name = "cValue1"
        Me.cValue1.OptionsColumn.AllowSort = False
        Me.cValue1.Visible = True
        Me.cValue1.VisibleIndex = 2
        Me.cValue1.Width = 201
        '
        'Value1PopupContainer
        '
        Me.Value1PopupContainer.AutoHeight = False
        Me.Value1PopupContainer.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Value1PopupContainer.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.Value1PopupContainer.Name = "Value1PopupContainer"
        Me.Value1PopupContainer.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.DoubleClick
        Me.Value1PopupContainer.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        '
        'cValue2
        '
        Me.cValue2.Caption = "Value2"
        Me.cValue2.ColumnEdit = Me.Value2PopupContainer
        Me.cValue2.FieldName = "Value2"
        Me.cValue2.Name = "cValue2"
        Me.cValue2.OptionsColumn.AllowSort = False
        Me.cValue2.Visible = True
        Me.cValue2.VisibleIndex = 3
        Me.cValue2.Width = 202
        '
        'Value2PopupContainer
        '
        Me.Value2PopupContainer.AutoHeight = False
        Me.Value2PopupContainer.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Value2PopupContainer.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.Value2PopupContainer.Name = "Value2PopupContainer"
        Me.Value2PopupContainer.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddConditionToolStripMenuItem, Me.ANDToolStripMenuItem, Me.ORToolStripMenuItem, Me.ToolStripMenuItem4, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem, Me.ToolStripMenuItem1, Me.RefreshToolStripMenuItem, Me.GetFieldValuesFromDatabaseToolStripMenuItem, Me.ToolStripMenuItem2, Me.RemoveConditionToolStripMenuItem, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(236, 204)
        '
        'AddConditionToolStripMenuItem
        '
        Me.AddConditionToolStripMenuItem.Name = "AddConditionToolStripMenuItem"
        Me.AddConditionToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.AddConditionToolStripMenuItem.Text = "Add Condition"
        '
        'ANDToolStripMenuItem
        '
        Me.ANDToolStripMenuItem.Name = "ANDToolStripMenuItem"
        Me.ANDToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ANDToolStripMenuItem.Text = "AND"
        '
        'ORToolStripMenuItem
        '
        Me.ORToolStripMenuItem.Name = "ORToolStripMenuItem"
        Me.ORToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ORToolStripMenuItem.Text = "OR"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(232, 6)
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(232, 6)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh SQL"
        '
        'GetFieldValuesFromDatabaseToolStripMenuItem
        '
        Me.GetFieldValuesFromDatabaseToolStripMenuItem.Name = "GetFieldValuesFromDatabaseToolStripMenuItem"
        Me.GetFieldValuesFromDatabaseToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.GetFieldValuesFromDatabaseToolStripMenuItem.Text = "Get Field Values from Database"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(232, 6)
        '
        'RemoveConditionToolStripMenuItem
        '
        Me.RemoveConditionToolStripMenuItem.Name = "RemoveConditionToolStripMenuItem"
        Me.RemoveConditionToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.RemoveConditionToolStripMenuItem.Text = "Remove Condition"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(232, 6)
        '
        'cboColumns
        '
        Me.cboColumns.AutoHeight = False
        Me.cboColumns.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboColumns.Name = "cboColumns"
        '
        'cboColumnNames
        '
        Me.cboColumnNames.AutoHeight = False
        Me.cboColumnNames.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboColumnNames.DropDownRows = 10
        Me.cboColumnNames.HideSelection = False
        Me.cboColumnNames.Name = "cboColumnNames"
        Me.cboColumnNames.PopupWidth = 300
        '
        'ConditionTreeImages
        '
        Me.ConditionTreeImages.ImageStream = CType(resources.GetObject("ConditionTreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ConditionTreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ConditionTreeImages.Images.SetKeyName(0, "WHERE.gif")
        Me.ConditionTreeImages.Images.SetKeyName(1, "AND.gif")
        Me.ConditionTreeImages.Images.SetKeyName(2, "OR.gif")
        Me.ConditionTreeImages.Images.SetKeyName(3, "HAVING.gif")
        '
        'btnParameterWizard
        '
        Me.btnParameterWizard.Image = CType(resources.GetObject("btnParameterWizard.Image"), System.Drawing.Image)
        Me.btnParameterWizard.Location = New System.Drawing.Point(404, 4)
        Me.btnParameterWizard.Name = "btnParameterWizard"
        Me.btnParameterWizard.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem10.Text = "Parameter Wizard"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "This wizard helps you quickly setup a Parameter to use in place of a hard-coded v" & _
            "alue.  Using parameters allows you to Prompt the user for a value at runtime."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.btnParameterWizard, SuperToolTip10)
        Me.btnParameterWizard.TabIndex = 15
        Me.btnParameterWizard.UseVisualStyleBackColor = True
        '
        'ConditionBuilder
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(869, 544)
        Me.Controls.Add(Me.cdTree)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.EditorPanel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.WorldTree)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConditionBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Condition Builder"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.cboConditionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.cdTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnsContainer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOperators, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Value1PopupContainer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Value2PopupContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.cboColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboColumnNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
