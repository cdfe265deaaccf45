Partial Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorldQueryBuilder))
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
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.WorldTreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblPivotConfiguration = New System.Windows.Forms.Label
        Me.TopPanel1 = New System.Windows.Forms.Panel
        Me.lblQueryName1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.cboPostDateFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblPostDateFormat = New System.Windows.Forms.Label
        Me.lblFieldDescription = New DevExpress.XtraEditors.LabelControl
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.cboWorlds = New System.Windows.Forms.ComboBox
        Me.btnImportWorld = New DevExpress.XtraEditors.SimpleButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnSelectNext = New DevExpress.XtraEditors.SimpleButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.SelectedPanel = New System.Windows.Forms.Panel
        Me.SelectedTree = New DevExpress.XtraTreeList.TreeList
        Me.SelectedColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.AggregateDetailType = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.WorldTreePanel = New System.Windows.Forms.Panel
        Me.WorldTree = New DevExpress.XtraTreeList.TreeList
        Me.World = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.lblWorldName = New DevExpress.XtraEditors.TextEdit
        Me.Panel45 = New System.Windows.Forms.Panel
        Me.lblWorlds = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnMoveOneLeft = New DevExpress.XtraEditors.SimpleButton
        Me.btnMoveOneRight = New DevExpress.XtraEditors.SimpleButton
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.btnCalcsBack = New DevExpress.XtraEditors.SimpleButton
        Me.btnCalcsNext = New DevExpress.XtraEditors.SimpleButton
        Me.TopPanel2 = New System.Windows.Forms.Panel
        Me.lblQueryName2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Panel39 = New System.Windows.Forms.Panel
        Me.btnConditionsBack = New DevExpress.XtraEditors.SimpleButton
        Me.btnConditionsNext = New DevExpress.XtraEditors.SimpleButton
        Me.TopPanel3 = New System.Windows.Forms.Panel
        Me.lblQueryName3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnlSortingRight = New System.Windows.Forms.Panel
        Me.pnlSortingLeft = New System.Windows.Forms.Panel
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.Panel40 = New System.Windows.Forms.Panel
        Me.btnSortBack = New DevExpress.XtraEditors.SimpleButton
        Me.btnSortNext = New DevExpress.XtraEditors.SimpleButton
        Me.TopPanel4 = New System.Windows.Forms.Panel
        Me.lblQueryName4 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.cboJoinSyntax = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnSQLCopyToClipboard = New DevExpress.XtraEditors.SimpleButton
        Me.chkNewLines = New System.Windows.Forms.CheckBox
        Me.Panel41 = New System.Windows.Forms.Panel
        Me.btnSQLBack = New DevExpress.XtraEditors.SimpleButton
        Me.btnSQLNext = New DevExpress.XtraEditors.SimpleButton
        Me.TopPanel5 = New System.Windows.Forms.Panel
        Me.lblQueryName5 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.btnDeleteCalculatedColumn = New DevExpress.XtraEditors.SimpleButton
        Me.btnEditCalculatedColumn = New DevExpress.XtraEditors.SimpleButton
        Me.btnNewCalculatedColumn = New DevExpress.XtraEditors.SimpleButton
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.btnSaveConditionAs = New DevExpress.XtraEditors.SimpleButton
        Me.btnDeleteCondition = New DevExpress.XtraEditors.SimpleButton
        Me.btnEditCondition = New DevExpress.XtraEditors.SimpleButton
        Me.btnNewCondition = New DevExpress.XtraEditors.SimpleButton
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.pnlSortingTop = New System.Windows.Forms.Panel
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.pnlSortingRightInner = New System.Windows.Forms.Panel
        Me.btnSortDescending = New DevExpress.XtraEditors.SimpleButton
        Me.btnSortAscending = New DevExpress.XtraEditors.SimpleButton
        Me.btnMoveDown = New DevExpress.XtraEditors.SimpleButton
        Me.btnMoveUp = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveSortedField = New DevExpress.XtraEditors.SimpleButton
        Me.btnAddSortedField = New DevExpress.XtraEditors.SimpleButton
        Me.SQLPanel = New System.Windows.Forms.Panel
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.pnlResultsMessage = New System.Windows.Forms.Panel
        Me.lblResultsMessage = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.ViewGrid = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Panel44 = New System.Windows.Forms.Panel
        Me.ProgressBar = New DevExpress.XtraEditors.MarqueeProgressBarControl
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.btnToSqlLite = New DevExpress.XtraEditors.SimpleButton
        Me.btnExportResultset = New DevExpress.XtraEditors.SimpleButton
        Me.btnExecuteQuery = New DevExpress.XtraEditors.SimpleButton
        Me.Panel42 = New System.Windows.Forms.Panel
        Me.lblRecordCount = New DevExpress.XtraEditors.LabelControl
        Me.btnBackViewResults = New DevExpress.XtraEditors.SimpleButton
        Me.TopPanel6 = New System.Windows.Forms.Panel
        Me.lblQueryName6 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TopPanel7 = New System.Windows.Forms.Panel
        Me.lblQueryName7 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.tpSelectColumns = New DevExpress.XtraTab.XtraTabPage
        Me.tpSelectWorld = New DevExpress.XtraTab.XtraTabPage
        Me.WorldsDirTree = New DevExpress.XtraTreeList.TreeList
        Me.cWorlds = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.WorldDirImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel49 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Panel48 = New System.Windows.Forms.Panel
        Me.Panel47 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.txtSelectedWorldPath = New DevExpress.XtraEditors.TextEdit
        Me.txtSelectedWorld = New DevExpress.XtraEditors.TextEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.tpCalculatedColumns = New DevExpress.XtraTab.XtraTabPage
        Me.lstCalculatedColumns = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.tpConditions = New DevExpress.XtraTab.XtraTabPage
        Me.lstConditions = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.tpEasyConditions1 = New DevExpress.XtraTab.XtraTabPage
        Me.SelectFiltersTree = New DevExpress.XtraTreeList.TreeList
        Me.cFilterOn = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Panel46 = New System.Windows.Forms.Panel
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label24 = New System.Windows.Forms.Label
        Me.tpEasyConditions2 = New DevExpress.XtraTab.XtraTabPage
        Me.cScroller = New DevExpress.XtraEditors.XtraScrollableControl
        Me.SplitterControl2 = New DevExpress.XtraEditors.SplitterControl
        Me.ConditionsGrid = New DevExpress.XtraGrid.GridControl
        Me.ConditionsGridView = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Panel50 = New System.Windows.Forms.Panel
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Panel43 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.tpSorting = New DevExpress.XtraTab.XtraTabPage
        Me.SortsTree = New DevExpress.XtraTreeList.TreeList
        Me.cColumnName = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.cASCDESC = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.tpSQL = New DevExpress.XtraTab.XtraTabPage
        Me.tpViewResults = New DevExpress.XtraTab.XtraTabPage
        Me.tpQueryProperties = New DevExpress.XtraTab.XtraTabPage
        Me.chkSingleSelection = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowSQLTab = New DevExpress.XtraEditors.CheckEdit
        Me.txtQueryName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.chkPublish = New DevExpress.XtraEditors.CheckEdit
        Me.txtQueryDescription = New DevExpress.XtraEditors.MemoEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.tpPivotData = New DevExpress.XtraTab.XtraTabPage
        Me.Panel52 = New System.Windows.Forms.Panel
        Me.PivotPreviewGrid = New DevExpress.XtraGrid.GridControl
        Me.ContextMenuPivotTab = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuExportPivotData = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyPivotDataToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.gvPivotData = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Panel53 = New System.Windows.Forms.Panel
        Me.Panel54 = New System.Windows.Forms.Panel
        Me.llAdvancedPivotOptions = New System.Windows.Forms.LinkLabel
        Me.ProgressBar2 = New DevExpress.XtraEditors.MarqueeProgressBarControl
        Me.btnPivotPreview = New DevExpress.XtraEditors.SimpleButton
        Me.chkDoPostPivoting = New DevExpress.XtraEditors.CheckEdit
        Me.Label35 = New System.Windows.Forms.Label
        Me.cboPivotFields = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblSelectPivotColumn = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.tpFinished = New DevExpress.XtraTab.XtraTabPage
        Me.lblQueryProperties = New System.Windows.Forms.Label
        Me.btnQueryProperties = New DevExpress.XtraEditors.SimpleButton
        Me.btnSaveAndCloseButton = New DevExpress.XtraEditors.SimpleButton
        Me.btnSaveAndRunButton = New DevExpress.XtraEditors.SimpleButton
        Me.Panel51 = New System.Windows.Forms.Panel
        Me.lblLogo = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bWorkerThread = New System.ComponentModel.BackgroundWorker
        Me.bwInitWS = New System.ComponentModel.BackgroundWorker
        Me.ResultsMessageTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TopPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel19.SuspendLayout()
        CType(Me.cboPostDateFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel37.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SelectedPanel.SuspendLayout()
        CType(Me.SelectedTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorldTreePanel.SuspendLayout()
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.lblWorldName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel45.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.TopPanel2.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.TopPanel3.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.TopPanel4.SuspendLayout()
        Me.Panel25.SuspendLayout()
        CType(Me.cboJoinSyntax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel41.SuspendLayout()
        Me.TopPanel5.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.pnlSortingTop.SuspendLayout()
        Me.pnlSortingRightInner.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.pnlResultsMessage.SuspendLayout()
        CType(Me.ViewGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel44.SuspendLayout()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel30.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.TopPanel6.SuspendLayout()
        Me.TopPanel7.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpSelectColumns.SuspendLayout()
        Me.tpSelectWorld.SuspendLayout()
        CType(Me.WorldsDirTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel49.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.txtSelectedWorldPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSelectedWorld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCalculatedColumns.SuspendLayout()
        CType(Me.lstCalculatedColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpConditions.SuspendLayout()
        CType(Me.lstConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEasyConditions1.SuspendLayout()
        CType(Me.SelectFiltersTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.tpEasyConditions2.SuspendLayout()
        CType(Me.ConditionsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConditionsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel43.SuspendLayout()
        Me.tpSorting.SuspendLayout()
        CType(Me.SortsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSQL.SuspendLayout()
        Me.tpViewResults.SuspendLayout()
        Me.tpQueryProperties.SuspendLayout()
        CType(Me.chkSingleSelection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowSQLTab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQueryName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPublish.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQueryDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPivotData.SuspendLayout()
        Me.Panel52.SuspendLayout()
        CType(Me.PivotPreviewGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuPivotTab.SuspendLayout()
        CType(Me.gvPivotData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel53.SuspendLayout()
        Me.Panel54.SuspendLayout()
        CType(Me.ProgressBar2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoPostPivoting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPivotFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFinished.SuspendLayout()
        Me.Panel51.SuspendLayout()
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
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(935, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem1.Text = "Select Elements"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Drag the column elements from the World on the left to the selected columns tree " & _
            "on the right. "
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.Label1, SuperToolTip1)
        Me.Label1.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.Location = New System.Drawing.Point(935, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem2.Text = "Calculated Columns"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = resources.GetString("ToolTipItem2.Text")
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label7, SuperToolTip2)
        Me.Label7.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Image)
        Me.Label11.Location = New System.Drawing.Point(935, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem3.Text = "Conditions"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Conditions are filters that you apply to the query to limit the results.  "
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.ToolTipController1.SetSuperTip(Me.Label11, SuperToolTip3)
        Me.Label11.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.Location = New System.Drawing.Point(935, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem4.Text = "Sorting"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "You can have your data sorted by specifying the columns you want sorted, and thei" & _
            "r direction (Ascending or Descending).   "
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.ToolTipController1.SetSuperTip(Me.Label15, SuperToolTip4)
        Me.Label15.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label19.Image = CType(resources.GetObject("Label19.Image"), System.Drawing.Image)
        Me.Label19.Location = New System.Drawing.Point(935, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem5.Text = "SQL"
        ToolTipItem5.Appearance.Image = CType(resources.GetObject("resource.Image4"), System.Drawing.Image)
        ToolTipItem5.Appearance.Options.UseImage = True
        ToolTipItem5.Image = CType(resources.GetObject("ToolTipItem5.Image"), System.Drawing.Image)
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = resources.GetString("ToolTipItem5.Text")
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.ToolTipController1.SetSuperTip(Me.Label19, SuperToolTip5)
        Me.Label19.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.Location = New System.Drawing.Point(935, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem6.Text = "View Results"
        ToolTipItem6.Appearance.Image = CType(resources.GetObject("resource.Image5"), System.Drawing.Image)
        ToolTipItem6.Appearance.Options.UseImage = True
        ToolTipItem6.Image = CType(resources.GetObject("ToolTipItem6.Image"), System.Drawing.Image)
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Based on the query, this window displays the results returned from your database " & _
            "system."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.ToolTipController1.SetSuperTip(Me.Label17, SuperToolTip6)
        Me.Label17.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label22.Image = CType(resources.GetObject("Label22.Image"), System.Drawing.Image)
        Me.Label22.Location = New System.Drawing.Point(935, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem7.Text = "Query Properties"
        ToolTipItem7.Appearance.Image = CType(resources.GetObject("resource.Image6"), System.Drawing.Image)
        ToolTipItem7.Appearance.Options.UseImage = True
        ToolTipItem7.Image = CType(resources.GetObject("ToolTipItem7.Image"), System.Drawing.Image)
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = resources.GetString("ToolTipItem7.Text")
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Help"
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip7.Items.Add(ToolTipTitleItem8)
        Me.ToolTipController1.SetSuperTip(Me.Label22, SuperToolTip7)
        Me.Label22.TabIndex = 0
        '
        'lblPivotConfiguration
        '
        Me.lblPivotConfiguration.ForeColor = System.Drawing.Color.Black
        Me.lblPivotConfiguration.Image = CType(resources.GetObject("lblPivotConfiguration.Image"), System.Drawing.Image)
        Me.lblPivotConfiguration.Location = New System.Drawing.Point(6, 11)
        Me.lblPivotConfiguration.Name = "lblPivotConfiguration"
        Me.lblPivotConfiguration.Size = New System.Drawing.Size(78, 55)
        ToolTipTitleItem9.Text = "Pivot Table Configuration"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Click here for advanced configuration options"
        SuperToolTip8.Items.Add(ToolTipTitleItem9)
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.ToolTipController1.SetSuperTip(Me.lblPivotConfiguration, SuperToolTip8)
        Me.lblPivotConfiguration.TabIndex = 0
        '
        'TopPanel1
        '
        Me.TopPanel1.BackColor = System.Drawing.Color.White
        Me.TopPanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel1.Controls.Add(Me.lblQueryName1)
        Me.TopPanel1.Controls.Add(Me.Label2)
        Me.TopPanel1.Controls.Add(Me.Label4)
        Me.TopPanel1.Controls.Add(Me.Label1)
        Me.TopPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel1.Name = "TopPanel1"
        Me.TopPanel1.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel1.TabIndex = 0
        '
        'lblQueryName1
        '
        Me.lblQueryName1.AutoSize = True
        Me.lblQueryName1.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName1.Name = "lblQueryName1"
        Me.lblQueryName1.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName1.TabIndex = 2
        Me.lblQueryName1.Text = "Untitled"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Query:"
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 32)
        Me.Label4.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel19)
        Me.Panel2.Controls.Add(Me.lblFieldDescription)
        Me.Panel2.Controls.Add(Me.Panel37)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 383)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(979, 33)
        Me.Panel2.TabIndex = 1
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cboPostDateFormat)
        Me.Panel19.Controls.Add(Me.lblPostDateFormat)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel19.Location = New System.Drawing.Point(613, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(266, 33)
        Me.Panel19.TabIndex = 6
        '
        'cboPostDateFormat
        '
        Me.cboPostDateFormat.Location = New System.Drawing.Point(76, 7)
        Me.cboPostDateFormat.Name = "cboPostDateFormat"
        Me.cboPostDateFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostDateFormat.Properties.Items.AddRange(New Object() {"MM/dd/yyyy", "dd-MMM-yyyy", "yyyy-MM-dd", "MMM, yyyy", "MM, yyyy", "MM/yy"})
        Me.cboPostDateFormat.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.cboPostDateFormat.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cboPostDateFormat.Properties.LookAndFeel.UseWindowsXPTheme = True
        Me.cboPostDateFormat.Size = New System.Drawing.Size(184, 20)
        Me.cboPostDateFormat.TabIndex = 1
        '
        'lblPostDateFormat
        '
        Me.lblPostDateFormat.AutoSize = True
        Me.lblPostDateFormat.ForeColor = System.Drawing.Color.Black
        Me.lblPostDateFormat.Location = New System.Drawing.Point(4, 11)
        Me.lblPostDateFormat.Name = "lblPostDateFormat"
        Me.lblPostDateFormat.Size = New System.Drawing.Size(71, 13)
        Me.lblPostDateFormat.TabIndex = 0
        Me.lblPostDateFormat.Text = "Date Format: "
        '
        'lblFieldDescription
        '
        Me.lblFieldDescription.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblFieldDescription.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblFieldDescription.AutoEllipsis = True
        Me.lblFieldDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblFieldDescription.Location = New System.Drawing.Point(20, 4)
        Me.lblFieldDescription.Name = "lblFieldDescription"
        Me.lblFieldDescription.Size = New System.Drawing.Size(354, 25)
        Me.lblFieldDescription.TabIndex = 5
        Me.lblFieldDescription.Text = "{desc}"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.cboWorlds)
        Me.Panel37.Controls.Add(Me.btnImportWorld)
        Me.Panel37.Location = New System.Drawing.Point(264, 10)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(179, 23)
        Me.Panel37.TabIndex = 4
        Me.Panel37.Visible = False
        '
        'cboWorlds
        '
        Me.cboWorlds.FormattingEnabled = True
        Me.cboWorlds.Location = New System.Drawing.Point(0, 0)
        Me.cboWorlds.Name = "cboWorlds"
        Me.cboWorlds.Size = New System.Drawing.Size(140, 21)
        Me.cboWorlds.TabIndex = 0
        '
        'btnImportWorld
        '
        Me.btnImportWorld.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImportWorld.Location = New System.Drawing.Point(144, 0)
        Me.btnImportWorld.Name = "btnImportWorld"
        Me.btnImportWorld.Size = New System.Drawing.Size(35, 23)
        ToolTipTitleItem10.Text = "Import World"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "If you have a World that you have exported locally, you can import it and build a" & _
            " query from it by clicking this button."
        SuperToolTip9.Items.Add(ToolTipTitleItem10)
        SuperToolTip9.Items.Add(ToolTipItem9)
        Me.btnImportWorld.SuperTip = SuperToolTip9
        Me.btnImportWorld.TabIndex = 2
        Me.btnImportWorld.Text = "..."
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnSelectNext)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(879, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(100, 33)
        Me.Panel6.TabIndex = 2
        '
        'btnSelectNext
        '
        Me.btnSelectNext.Location = New System.Drawing.Point(14, 6)
        Me.btnSelectNext.Name = "btnSelectNext"
        Me.btnSelectNext.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectNext.TabIndex = 0
        Me.btnSelectNext.Text = "Next >"
        Me.btnSelectNext.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(15, 347)
        Me.Panel3.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(968, 36)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(11, 347)
        Me.Panel4.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.SelectedPanel)
        Me.Panel5.Controls.Add(Me.SplitterControl1)
        Me.Panel5.Controls.Add(Me.WorldTreePanel)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(15, 36)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(953, 347)
        Me.Panel5.TabIndex = 4
        '
        'SelectedPanel
        '
        Me.SelectedPanel.Controls.Add(Me.SelectedTree)
        Me.SelectedPanel.Controls.Add(Me.Panel10)
        Me.SelectedPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectedPanel.Location = New System.Drawing.Point(305, 0)
        Me.SelectedPanel.Name = "SelectedPanel"
        Me.SelectedPanel.Size = New System.Drawing.Size(648, 347)
        Me.SelectedPanel.TabIndex = 2
        '
        'SelectedTree
        '
        Me.SelectedTree.AllowDrop = True
        Me.SelectedTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.SelectedTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.Silver
        Me.SelectedTree.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.SelectedTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectedTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.SelectedTree.Appearance.FocusedCell.Options.UseForeColor = True
        Me.SelectedTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.SelectedTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.Silver
        Me.SelectedTree.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.SelectedTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectedTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.SelectedTree.Appearance.FocusedRow.Options.UseForeColor = True
        Me.SelectedTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.SelectedTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.Silver
        Me.SelectedTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.SelectedTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectedTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.SelectedTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.SelectedTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.SelectedTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.Silver
        Me.SelectedTree.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.SelectedTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectedTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.SelectedTree.Appearance.SelectedRow.Options.UseForeColor = True
        Me.SelectedTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.SelectedColumn, Me.AggregateDetailType})
        Me.SelectedTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectedTree.Location = New System.Drawing.Point(0, 23)
        Me.SelectedTree.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.SelectedTree.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SelectedTree.LookAndFeel.UseWindowsXPTheme = True
        Me.SelectedTree.Name = "SelectedTree"
        Me.SelectedTree.OptionsBehavior.AutoFocusNewNode = True
        Me.SelectedTree.OptionsBehavior.DragNodes = True
        Me.SelectedTree.OptionsBehavior.Editable = False
        Me.SelectedTree.OptionsBehavior.KeepSelectedOnClick = False
        Me.SelectedTree.OptionsBehavior.UseTabKey = True
        Me.SelectedTree.OptionsSelection.MultiSelect = True
        Me.SelectedTree.OptionsView.ShowFocusedFrame = False
        Me.SelectedTree.OptionsView.ShowHorzLines = False
        Me.SelectedTree.OptionsView.ShowIndicator = False
        Me.SelectedTree.OptionsView.ShowVertLines = False
        Me.SelectedTree.Size = New System.Drawing.Size(648, 324)
        Me.SelectedTree.StateImageList = Me.WorldTreeImages
        Me.SelectedTree.TabIndex = 3
        Me.SelectedTree.TreeLevelWidth = 12
        '
        'SelectedColumn
        '
        Me.SelectedColumn.Caption = "Selected"
        Me.SelectedColumn.FieldName = "Selected"
        Me.SelectedColumn.MinWidth = 45
        Me.SelectedColumn.Name = "SelectedColumn"
        Me.SelectedColumn.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.SelectedColumn.OptionsColumn.AllowSort = False
        Me.SelectedColumn.Visible = True
        Me.SelectedColumn.VisibleIndex = 0
        Me.SelectedColumn.Width = 92
        '
        'AggregateDetailType
        '
        Me.AggregateDetailType.Caption = "Action"
        Me.AggregateDetailType.FieldName = "AggregateDetailType"
        Me.AggregateDetailType.Name = "AggregateDetailType"
        Me.AggregateDetailType.Visible = True
        Me.AggregateDetailType.VisibleIndex = 1
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(648, 23)
        Me.Panel10.TabIndex = 2
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.SplitterControl1.Appearance.Options.UseBackColor = True
        Me.SplitterControl1.Location = New System.Drawing.Point(300, 0)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 347)
        Me.SplitterControl1.TabIndex = 1
        Me.SplitterControl1.TabStop = False
        '
        'WorldTreePanel
        '
        Me.WorldTreePanel.Controls.Add(Me.WorldTree)
        Me.WorldTreePanel.Controls.Add(Me.Panel9)
        Me.WorldTreePanel.Controls.Add(Me.Panel8)
        Me.WorldTreePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.WorldTreePanel.Location = New System.Drawing.Point(0, 0)
        Me.WorldTreePanel.Name = "WorldTreePanel"
        Me.WorldTreePanel.Size = New System.Drawing.Size(300, 347)
        Me.WorldTreePanel.TabIndex = 0
        '
        'WorldTree
        '
        Me.WorldTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.WorldTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.SteelBlue
        Me.WorldTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WorldTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.WorldTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.WorldTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.WorldTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WorldTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.WorldTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.WorldTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.WorldTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.WorldTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WorldTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.WorldTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.WorldTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.WorldTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.WorldTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WorldTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.WorldTree.Appearance.TreeLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WorldTree.Appearance.TreeLine.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.WorldTree.Appearance.TreeLine.Options.UseBackColor = True
        Me.WorldTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.World})
        Me.WorldTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorldTree.Location = New System.Drawing.Point(0, 23)
        Me.WorldTree.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.WorldTree.LookAndFeel.UseDefaultLookAndFeel = False
        Me.WorldTree.LookAndFeel.UseWindowsXPTheme = True
        Me.WorldTree.Name = "WorldTree"
        Me.WorldTree.OptionsBehavior.DragNodes = True
        Me.WorldTree.OptionsBehavior.Editable = False
        Me.WorldTree.OptionsBehavior.ImmediateEditor = False
        Me.WorldTree.OptionsBehavior.KeepSelectedOnClick = False
        Me.WorldTree.OptionsBehavior.ResizeNodes = False
        Me.WorldTree.OptionsBehavior.ShowToolTips = False
        Me.WorldTree.OptionsBehavior.UseTabKey = True
        Me.WorldTree.OptionsMenu.EnableColumnMenu = False
        Me.WorldTree.OptionsMenu.EnableFooterMenu = False
        Me.WorldTree.OptionsSelection.MultiSelect = True
        Me.WorldTree.OptionsView.ShowHorzLines = False
        Me.WorldTree.OptionsView.ShowIndicator = False
        Me.WorldTree.OptionsView.ShowVertLines = False
        Me.WorldTree.Size = New System.Drawing.Size(251, 324)
        Me.WorldTree.StateImageList = Me.WorldTreeImages
        Me.WorldTree.TabIndex = 2
        Me.WorldTree.TreeLevelWidth = 12
        '
        'World
        '
        Me.World.Caption = "World"
        Me.World.FieldName = "World"
        Me.World.MinWidth = 33
        Me.World.Name = "World"
        Me.World.OptionsColumn.AllowEdit = False
        Me.World.OptionsColumn.AllowMove = False
        Me.World.OptionsColumn.AllowSort = False
        Me.World.OptionsColumn.ReadOnly = True
        Me.World.Visible = True
        Me.World.VisibleIndex = 0
        Me.World.Width = 92
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblWorldName)
        Me.Panel9.Controls.Add(Me.Panel45)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(251, 23)
        Me.Panel9.TabIndex = 1
        '
        'lblWorldName
        '
        Me.lblWorldName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWorldName.Location = New System.Drawing.Point(48, 0)
        Me.lblWorldName.Name = "lblWorldName"
        Me.lblWorldName.Properties.ReadOnly = True
        Me.lblWorldName.Size = New System.Drawing.Size(203, 20)
        ToolTipTitleItem11.Text = "World"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "This is the World that has been pre-defined for querying purposes."
        SuperToolTip10.Items.Add(ToolTipTitleItem11)
        SuperToolTip10.Items.Add(ToolTipItem10)
        Me.lblWorldName.SuperTip = SuperToolTip10
        Me.lblWorldName.TabIndex = 2
        Me.lblWorldName.ToolTipController = Me.ToolTipController1
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.lblWorlds)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel45.Location = New System.Drawing.Point(0, 0)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(48, 23)
        Me.Panel45.TabIndex = 0
        '
        'lblWorlds
        '
        Me.lblWorlds.AutoSize = True
        Me.lblWorlds.Location = New System.Drawing.Point(3, 5)
        Me.lblWorlds.Name = "lblWorlds"
        Me.lblWorlds.Size = New System.Drawing.Size(38, 13)
        Me.lblWorlds.TabIndex = 1
        Me.lblWorlds.Text = "World:"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.btnMoveOneLeft)
        Me.Panel8.Controls.Add(Me.btnMoveOneRight)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(251, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(49, 347)
        Me.Panel8.TabIndex = 0
        '
        'btnMoveOneLeft
        '
        Me.btnMoveOneLeft.Location = New System.Drawing.Point(6, 138)
        Me.btnMoveOneLeft.Name = "btnMoveOneLeft"
        Me.btnMoveOneLeft.Size = New System.Drawing.Size(38, 33)
        Me.btnMoveOneLeft.TabIndex = 2
        Me.btnMoveOneLeft.Text = "<"
        '
        'btnMoveOneRight
        '
        Me.btnMoveOneRight.Location = New System.Drawing.Point(6, 97)
        Me.btnMoveOneRight.Name = "btnMoveOneRight"
        Me.btnMoveOneRight.Size = New System.Drawing.Size(38, 35)
        Me.btnMoveOneRight.TabIndex = 0
        Me.btnMoveOneRight.Text = ">"
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel11.Location = New System.Drawing.Point(944, 36)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(35, 347)
        Me.Panel11.TabIndex = 7
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 36)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(35, 347)
        Me.Panel12.TabIndex = 6
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Panel38)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel13.Location = New System.Drawing.Point(0, 383)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(979, 33)
        Me.Panel13.TabIndex = 5
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.btnCalcsBack)
        Me.Panel38.Controls.Add(Me.btnCalcsNext)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel38.Location = New System.Drawing.Point(797, 0)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(182, 33)
        Me.Panel38.TabIndex = 3
        '
        'btnCalcsBack
        '
        Me.btnCalcsBack.Location = New System.Drawing.Point(12, 6)
        Me.btnCalcsBack.Name = "btnCalcsBack"
        Me.btnCalcsBack.Size = New System.Drawing.Size(75, 23)
        Me.btnCalcsBack.TabIndex = 1
        Me.btnCalcsBack.Text = "< Back"
        Me.btnCalcsBack.Visible = False
        '
        'btnCalcsNext
        '
        Me.btnCalcsNext.Location = New System.Drawing.Point(94, 6)
        Me.btnCalcsNext.Name = "btnCalcsNext"
        Me.btnCalcsNext.Size = New System.Drawing.Size(75, 23)
        Me.btnCalcsNext.TabIndex = 0
        Me.btnCalcsNext.Text = "Next >"
        Me.btnCalcsNext.Visible = False
        '
        'TopPanel2
        '
        Me.TopPanel2.BackColor = System.Drawing.Color.White
        Me.TopPanel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel2.Controls.Add(Me.lblQueryName2)
        Me.TopPanel2.Controls.Add(Me.Label6)
        Me.TopPanel2.Controls.Add(Me.Label5)
        Me.TopPanel2.Controls.Add(Me.Label7)
        Me.TopPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel2.Name = "TopPanel2"
        Me.TopPanel2.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel2.TabIndex = 4
        '
        'lblQueryName2
        '
        Me.lblQueryName2.AutoSize = True
        Me.lblQueryName2.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName2.Name = "lblQueryName2"
        Me.lblQueryName2.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName2.TabIndex = 2
        Me.lblQueryName2.Text = "Untitled"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Query:"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 32)
        Me.Label5.TabIndex = 4
        '
        'Panel15
        '
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel15.Location = New System.Drawing.Point(944, 36)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(35, 347)
        Me.Panel15.TabIndex = 7
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel16.Location = New System.Drawing.Point(0, 36)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(35, 347)
        Me.Panel16.TabIndex = 6
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Panel39)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel17.Location = New System.Drawing.Point(0, 383)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(979, 33)
        Me.Panel17.TabIndex = 5
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.btnConditionsBack)
        Me.Panel39.Controls.Add(Me.btnConditionsNext)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel39.Location = New System.Drawing.Point(797, 0)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(182, 33)
        Me.Panel39.TabIndex = 4
        '
        'btnConditionsBack
        '
        Me.btnConditionsBack.Location = New System.Drawing.Point(12, 6)
        Me.btnConditionsBack.Name = "btnConditionsBack"
        Me.btnConditionsBack.Size = New System.Drawing.Size(75, 23)
        Me.btnConditionsBack.TabIndex = 1
        Me.btnConditionsBack.Text = "< Back"
        Me.btnConditionsBack.Visible = False
        '
        'btnConditionsNext
        '
        Me.btnConditionsNext.Location = New System.Drawing.Point(94, 6)
        Me.btnConditionsNext.Name = "btnConditionsNext"
        Me.btnConditionsNext.Size = New System.Drawing.Size(75, 23)
        Me.btnConditionsNext.TabIndex = 0
        Me.btnConditionsNext.Text = "Next >"
        Me.btnConditionsNext.Visible = False
        '
        'TopPanel3
        '
        Me.TopPanel3.BackColor = System.Drawing.Color.White
        Me.TopPanel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel3.Controls.Add(Me.lblQueryName3)
        Me.TopPanel3.Controls.Add(Me.Label10)
        Me.TopPanel3.Controls.Add(Me.Label8)
        Me.TopPanel3.Controls.Add(Me.Label11)
        Me.TopPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel3.Name = "TopPanel3"
        Me.TopPanel3.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel3.TabIndex = 4
        '
        'lblQueryName3
        '
        Me.lblQueryName3.AutoSize = True
        Me.lblQueryName3.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName3.Name = "lblQueryName3"
        Me.lblQueryName3.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName3.TabIndex = 2
        Me.lblQueryName3.Text = "Untitled"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(36, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Query:"
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 32)
        Me.Label8.TabIndex = 4
        '
        'pnlSortingRight
        '
        Me.pnlSortingRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSortingRight.Location = New System.Drawing.Point(944, 36)
        Me.pnlSortingRight.Name = "pnlSortingRight"
        Me.pnlSortingRight.Size = New System.Drawing.Size(35, 347)
        Me.pnlSortingRight.TabIndex = 7
        '
        'pnlSortingLeft
        '
        Me.pnlSortingLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSortingLeft.Location = New System.Drawing.Point(0, 36)
        Me.pnlSortingLeft.Name = "pnlSortingLeft"
        Me.pnlSortingLeft.Size = New System.Drawing.Size(35, 347)
        Me.pnlSortingLeft.TabIndex = 6
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.Panel40)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel21.Location = New System.Drawing.Point(0, 383)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(979, 33)
        Me.Panel21.TabIndex = 5
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.btnSortBack)
        Me.Panel40.Controls.Add(Me.btnSortNext)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel40.Location = New System.Drawing.Point(797, 0)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(182, 33)
        Me.Panel40.TabIndex = 5
        '
        'btnSortBack
        '
        Me.btnSortBack.Location = New System.Drawing.Point(12, 6)
        Me.btnSortBack.Name = "btnSortBack"
        Me.btnSortBack.Size = New System.Drawing.Size(75, 23)
        Me.btnSortBack.TabIndex = 1
        Me.btnSortBack.Text = "< Back"
        Me.btnSortBack.Visible = False
        '
        'btnSortNext
        '
        Me.btnSortNext.Location = New System.Drawing.Point(94, 6)
        Me.btnSortNext.Name = "btnSortNext"
        Me.btnSortNext.Size = New System.Drawing.Size(75, 23)
        Me.btnSortNext.TabIndex = 0
        Me.btnSortNext.Text = "Next >"
        Me.btnSortNext.Visible = False
        '
        'TopPanel4
        '
        Me.TopPanel4.BackColor = System.Drawing.Color.White
        Me.TopPanel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel4.Controls.Add(Me.lblQueryName4)
        Me.TopPanel4.Controls.Add(Me.Label14)
        Me.TopPanel4.Controls.Add(Me.Label9)
        Me.TopPanel4.Controls.Add(Me.Label15)
        Me.TopPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel4.Name = "TopPanel4"
        Me.TopPanel4.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel4.TabIndex = 4
        '
        'lblQueryName4
        '
        Me.lblQueryName4.AutoSize = True
        Me.lblQueryName4.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName4.Name = "lblQueryName4"
        Me.lblQueryName4.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName4.TabIndex = 2
        Me.lblQueryName4.Text = "Untitled"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(36, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Query:"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 32)
        Me.Label9.TabIndex = 4
        '
        'Panel23
        '
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel23.Location = New System.Drawing.Point(944, 36)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(35, 347)
        Me.Panel23.TabIndex = 7
        '
        'Panel24
        '
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel24.Location = New System.Drawing.Point(0, 36)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(35, 347)
        Me.Panel24.TabIndex = 6
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.LabelControl4)
        Me.Panel25.Controls.Add(Me.cboJoinSyntax)
        Me.Panel25.Controls.Add(Me.btnSQLCopyToClipboard)
        Me.Panel25.Controls.Add(Me.chkNewLines)
        Me.Panel25.Controls.Add(Me.Panel41)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel25.Location = New System.Drawing.Point(0, 383)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(979, 33)
        Me.Panel25.TabIndex = 5
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(251, 7)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl4.TabIndex = 10
        Me.LabelControl4.Text = "Join Syntax:"
        '
        'cboJoinSyntax
        '
        Me.cboJoinSyntax.EditValue = "ANSI"
        Me.cboJoinSyntax.Location = New System.Drawing.Point(317, 6)
        Me.cboJoinSyntax.Name = "cboJoinSyntax"
        Me.cboJoinSyntax.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboJoinSyntax.Properties.Items.AddRange(New Object() {"ANSI", "Oracle", "*"})
        Me.cboJoinSyntax.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboJoinSyntax.Size = New System.Drawing.Size(62, 20)
        Me.cboJoinSyntax.TabIndex = 9
        '
        'btnSQLCopyToClipboard
        '
        Me.btnSQLCopyToClipboard.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSQLCopyToClipboard.Image = CType(resources.GetObject("btnSQLCopyToClipboard.Image"), System.Drawing.Image)
        Me.btnSQLCopyToClipboard.Location = New System.Drawing.Point(36, 4)
        Me.btnSQLCopyToClipboard.Name = "btnSQLCopyToClipboard"
        Me.btnSQLCopyToClipboard.Size = New System.Drawing.Size(36, 25)
        Me.btnSQLCopyToClipboard.TabIndex = 8
        Me.btnSQLCopyToClipboard.ToolTip = "Copy SQL text to clipboard"
        '
        'chkNewLines
        '
        Me.chkNewLines.AutoSize = True
        Me.chkNewLines.Checked = True
        Me.chkNewLines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNewLines.Location = New System.Drawing.Point(85, 6)
        Me.chkNewLines.Name = "chkNewLines"
        Me.chkNewLines.Size = New System.Drawing.Size(117, 17)
        Me.chkNewLines.TabIndex = 7
        Me.chkNewLines.Text = "Insert Return Chars"
        Me.chkNewLines.UseVisualStyleBackColor = True
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.btnSQLBack)
        Me.Panel41.Controls.Add(Me.btnSQLNext)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel41.Location = New System.Drawing.Point(797, 0)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(182, 33)
        Me.Panel41.TabIndex = 6
        '
        'btnSQLBack
        '
        Me.btnSQLBack.Location = New System.Drawing.Point(12, 6)
        Me.btnSQLBack.Name = "btnSQLBack"
        Me.btnSQLBack.Size = New System.Drawing.Size(75, 23)
        Me.btnSQLBack.TabIndex = 1
        Me.btnSQLBack.Text = "< Back"
        Me.btnSQLBack.Visible = False
        '
        'btnSQLNext
        '
        Me.btnSQLNext.Location = New System.Drawing.Point(94, 6)
        Me.btnSQLNext.Name = "btnSQLNext"
        Me.btnSQLNext.Size = New System.Drawing.Size(75, 23)
        Me.btnSQLNext.TabIndex = 0
        Me.btnSQLNext.Text = "Next >"
        Me.btnSQLNext.Visible = False
        '
        'TopPanel5
        '
        Me.TopPanel5.BackColor = System.Drawing.Color.White
        Me.TopPanel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel5.Controls.Add(Me.lblQueryName5)
        Me.TopPanel5.Controls.Add(Me.Label18)
        Me.TopPanel5.Controls.Add(Me.Label12)
        Me.TopPanel5.Controls.Add(Me.Label19)
        Me.TopPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel5.Name = "TopPanel5"
        Me.TopPanel5.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel5.TabIndex = 4
        '
        'lblQueryName5
        '
        Me.lblQueryName5.AutoSize = True
        Me.lblQueryName5.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName5.Name = "lblQueryName5"
        Me.lblQueryName5.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName5.TabIndex = 2
        Me.lblQueryName5.Text = "Untitled"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(36, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Query:"
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 32)
        Me.Label12.TabIndex = 4
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.btnDeleteCalculatedColumn)
        Me.Panel31.Controls.Add(Me.btnEditCalculatedColumn)
        Me.Panel31.Controls.Add(Me.btnNewCalculatedColumn)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel31.Location = New System.Drawing.Point(837, 36)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(107, 347)
        Me.Panel31.TabIndex = 8
        '
        'btnDeleteCalculatedColumn
        '
        Me.btnDeleteCalculatedColumn.Location = New System.Drawing.Point(16, 100)
        Me.btnDeleteCalculatedColumn.Name = "btnDeleteCalculatedColumn"
        Me.btnDeleteCalculatedColumn.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteCalculatedColumn.TabIndex = 2
        Me.btnDeleteCalculatedColumn.Text = "Delete"
        '
        'btnEditCalculatedColumn
        '
        Me.btnEditCalculatedColumn.Location = New System.Drawing.Point(16, 62)
        Me.btnEditCalculatedColumn.Name = "btnEditCalculatedColumn"
        Me.btnEditCalculatedColumn.Size = New System.Drawing.Size(75, 23)
        Me.btnEditCalculatedColumn.TabIndex = 1
        Me.btnEditCalculatedColumn.Text = "Edit"
        '
        'btnNewCalculatedColumn
        '
        Me.btnNewCalculatedColumn.Location = New System.Drawing.Point(16, 33)
        Me.btnNewCalculatedColumn.Name = "btnNewCalculatedColumn"
        Me.btnNewCalculatedColumn.Size = New System.Drawing.Size(75, 23)
        Me.btnNewCalculatedColumn.TabIndex = 0
        Me.btnNewCalculatedColumn.Text = "New"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.btnSaveConditionAs)
        Me.Panel32.Controls.Add(Me.btnDeleteCondition)
        Me.Panel32.Controls.Add(Me.btnEditCondition)
        Me.Panel32.Controls.Add(Me.btnNewCondition)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel32.Location = New System.Drawing.Point(837, 36)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(107, 347)
        Me.Panel32.TabIndex = 10
        '
        'btnSaveConditionAs
        '
        Me.btnSaveConditionAs.Location = New System.Drawing.Point(16, 91)
        Me.btnSaveConditionAs.Name = "btnSaveConditionAs"
        Me.btnSaveConditionAs.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveConditionAs.TabIndex = 3
        Me.btnSaveConditionAs.Text = "Save As..."
        '
        'btnDeleteCondition
        '
        Me.btnDeleteCondition.Location = New System.Drawing.Point(16, 139)
        Me.btnDeleteCondition.Name = "btnDeleteCondition"
        Me.btnDeleteCondition.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteCondition.TabIndex = 2
        Me.btnDeleteCondition.Text = "Delete"
        '
        'btnEditCondition
        '
        Me.btnEditCondition.Location = New System.Drawing.Point(16, 62)
        Me.btnEditCondition.Name = "btnEditCondition"
        Me.btnEditCondition.Size = New System.Drawing.Size(75, 23)
        Me.btnEditCondition.TabIndex = 1
        Me.btnEditCondition.Text = "Edit"
        '
        'btnNewCondition
        '
        Me.btnNewCondition.Location = New System.Drawing.Point(16, 33)
        Me.btnNewCondition.Name = "btnNewCondition"
        Me.btnNewCondition.Size = New System.Drawing.Size(75, 23)
        Me.btnNewCondition.TabIndex = 0
        Me.btnNewCondition.Text = "New"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.LabelControl1)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(35, 36)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(802, 32)
        Me.Panel33.TabIndex = 10
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(6, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(139, 19)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Calculated Columns"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.LabelControl2)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(35, 36)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(802, 32)
        Me.Panel34.TabIndex = 12
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(6, 7)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(75, 19)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Conditions"
        '
        'pnlSortingTop
        '
        Me.pnlSortingTop.Controls.Add(Me.LabelControl3)
        Me.pnlSortingTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSortingTop.Location = New System.Drawing.Point(35, 36)
        Me.pnlSortingTop.Name = "pnlSortingTop"
        Me.pnlSortingTop.Size = New System.Drawing.Size(802, 32)
        Me.pnlSortingTop.TabIndex = 14
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(6, 6)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(51, 19)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Sorting"
        '
        'pnlSortingRightInner
        '
        Me.pnlSortingRightInner.Controls.Add(Me.btnSortDescending)
        Me.pnlSortingRightInner.Controls.Add(Me.btnSortAscending)
        Me.pnlSortingRightInner.Controls.Add(Me.btnMoveDown)
        Me.pnlSortingRightInner.Controls.Add(Me.btnMoveUp)
        Me.pnlSortingRightInner.Controls.Add(Me.btnRemoveSortedField)
        Me.pnlSortingRightInner.Controls.Add(Me.btnAddSortedField)
        Me.pnlSortingRightInner.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSortingRightInner.Location = New System.Drawing.Point(837, 36)
        Me.pnlSortingRightInner.Name = "pnlSortingRightInner"
        Me.pnlSortingRightInner.Size = New System.Drawing.Size(107, 347)
        Me.pnlSortingRightInner.TabIndex = 13
        '
        'btnSortDescending
        '
        Me.btnSortDescending.Location = New System.Drawing.Point(16, 208)
        Me.btnSortDescending.Name = "btnSortDescending"
        Me.btnSortDescending.Size = New System.Drawing.Size(75, 23)
        Me.btnSortDescending.TabIndex = 5
        Me.btnSortDescending.Text = "DESC"
        Me.btnSortDescending.ToolTip = "Sort Descending"
        '
        'btnSortAscending
        '
        Me.btnSortAscending.Location = New System.Drawing.Point(16, 180)
        Me.btnSortAscending.Name = "btnSortAscending"
        Me.btnSortAscending.Size = New System.Drawing.Size(75, 23)
        Me.btnSortAscending.TabIndex = 4
        Me.btnSortAscending.Text = "ASC"
        Me.btnSortAscending.ToolTip = "Sort Ascending"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Location = New System.Drawing.Point(16, 134)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveDown.TabIndex = 3
        Me.btnMoveDown.Text = "Move Down"
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Location = New System.Drawing.Point(16, 106)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveUp.TabIndex = 2
        Me.btnMoveUp.Text = "Move Up"
        '
        'btnRemoveSortedField
        '
        Me.btnRemoveSortedField.Location = New System.Drawing.Point(16, 61)
        Me.btnRemoveSortedField.Name = "btnRemoveSortedField"
        Me.btnRemoveSortedField.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveSortedField.TabIndex = 1
        Me.btnRemoveSortedField.Text = "Remove"
        '
        'btnAddSortedField
        '
        Me.btnAddSortedField.Location = New System.Drawing.Point(16, 33)
        Me.btnAddSortedField.Name = "btnAddSortedField"
        Me.btnAddSortedField.Size = New System.Drawing.Size(75, 23)
        Me.btnAddSortedField.TabIndex = 0
        Me.btnAddSortedField.Text = "Add"
        '
        'SQLPanel
        '
        Me.SQLPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SQLPanel.Location = New System.Drawing.Point(35, 36)
        Me.SQLPanel.Name = "SQLPanel"
        Me.SQLPanel.Size = New System.Drawing.Size(909, 347)
        Me.SQLPanel.TabIndex = 8
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.pnlResultsMessage)
        Me.Panel27.Controls.Add(Me.ViewGrid)
        Me.Panel27.Controls.Add(Me.Panel44)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel27.Location = New System.Drawing.Point(17, 36)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(947, 347)
        Me.Panel27.TabIndex = 13
        '
        'pnlResultsMessage
        '
        Me.pnlResultsMessage.BackColor = System.Drawing.Color.White
        Me.pnlResultsMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlResultsMessage.Controls.Add(Me.lblResultsMessage)
        Me.pnlResultsMessage.Controls.Add(Me.Label27)
        Me.pnlResultsMessage.Location = New System.Drawing.Point(40, 262)
        Me.pnlResultsMessage.Name = "pnlResultsMessage"
        Me.pnlResultsMessage.Size = New System.Drawing.Size(398, 65)
        Me.pnlResultsMessage.TabIndex = 14
        '
        'lblResultsMessage
        '
        Me.lblResultsMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblResultsMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultsMessage.Location = New System.Drawing.Point(87, 4)
        Me.lblResultsMessage.Name = "lblResultsMessage"
        Me.lblResultsMessage.Size = New System.Drawing.Size(250, 55)
        Me.lblResultsMessage.TabIndex = 1
        Me.lblResultsMessage.Text = "Run the query to get some data to work with."
        Me.lblResultsMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Image = CType(resources.GetObject("Label27.Image"), System.Drawing.Image)
        Me.Label27.Location = New System.Drawing.Point(4, 4)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 55)
        Me.Label27.TabIndex = 0
        '
        'ViewGrid
        '
        Me.ViewGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewGrid.Location = New System.Drawing.Point(0, 12)
        Me.ViewGrid.MainView = Me.GridView1
        Me.ViewGrid.Name = "ViewGrid"
        Me.ViewGrid.Size = New System.Drawing.Size(947, 335)
        Me.ViewGrid.TabIndex = 13
        Me.ViewGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.ViewGrid
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsLayout.Columns.StoreLayout = False
        Me.GridView1.OptionsLayout.StoreDataSettings = False
        Me.GridView1.OptionsLayout.StoreVisualOptions = False
        Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.ProgressBar)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(0, 0)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(947, 12)
        Me.Panel44.TabIndex = 12
        '
        'ProgressBar
        '
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar.EditValue = 0
        Me.ProgressBar.Enabled = False
        Me.ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.ShowToolTips = False
        Me.ProgressBar.Size = New System.Drawing.Size(947, 12)
        Me.ProgressBar.TabIndex = 0
        '
        'Panel28
        '
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel28.Location = New System.Drawing.Point(964, 36)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(15, 347)
        Me.Panel28.TabIndex = 12
        '
        'Panel29
        '
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel29.Location = New System.Drawing.Point(0, 36)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(17, 347)
        Me.Panel29.TabIndex = 11
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.btnToSqlLite)
        Me.Panel30.Controls.Add(Me.btnExportResultset)
        Me.Panel30.Controls.Add(Me.btnExecuteQuery)
        Me.Panel30.Controls.Add(Me.Panel42)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel30.Location = New System.Drawing.Point(0, 383)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(979, 33)
        Me.Panel30.TabIndex = 10
        '
        'btnToSqlLite
        '
        Me.btnToSqlLite.Location = New System.Drawing.Point(645, 5)
        Me.btnToSqlLite.Name = "btnToSqlLite"
        Me.btnToSqlLite.Size = New System.Drawing.Size(71, 23)
        Me.btnToSqlLite.TabIndex = 9
        Me.btnToSqlLite.Text = "To SqlLite"
        Me.btnToSqlLite.ToolTip = "Exports the current data to the specified format"
        Me.btnToSqlLite.Visible = False
        '
        'btnExportResultset
        '
        Me.btnExportResultset.Location = New System.Drawing.Point(118, 6)
        Me.btnExportResultset.Name = "btnExportResultset"
        Me.btnExportResultset.Size = New System.Drawing.Size(62, 23)
        Me.btnExportResultset.TabIndex = 8
        Me.btnExportResultset.Text = "Export..."
        Me.btnExportResultset.ToolTip = "Exports the current data to the specified format"
        '
        'btnExecuteQuery
        '
        Me.btnExecuteQuery.Location = New System.Drawing.Point(17, 6)
        Me.btnExecuteQuery.Name = "btnExecuteQuery"
        Me.btnExecuteQuery.Size = New System.Drawing.Size(95, 23)
        Me.btnExecuteQuery.TabIndex = 7
        Me.btnExecuteQuery.Text = "Execute Query"
        Me.btnExecuteQuery.ToolTip = "Executes the current query and returns the data to the grid above"
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.lblRecordCount)
        Me.Panel42.Controls.Add(Me.btnBackViewResults)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel42.Location = New System.Drawing.Point(745, 0)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(234, 33)
        Me.Panel42.TabIndex = 6
        '
        'lblRecordCount
        '
        Me.lblRecordCount.Location = New System.Drawing.Point(8, 6)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Size = New System.Drawing.Size(0, 13)
        Me.lblRecordCount.TabIndex = 9
        '
        'btnBackViewResults
        '
        Me.btnBackViewResults.Location = New System.Drawing.Point(144, 6)
        Me.btnBackViewResults.Name = "btnBackViewResults"
        Me.btnBackViewResults.Size = New System.Drawing.Size(75, 23)
        Me.btnBackViewResults.TabIndex = 1
        Me.btnBackViewResults.Text = "< Back"
        Me.btnBackViewResults.Visible = False
        '
        'TopPanel6
        '
        Me.TopPanel6.BackColor = System.Drawing.Color.White
        Me.TopPanel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel6.Controls.Add(Me.lblQueryName6)
        Me.TopPanel6.Controls.Add(Me.Label13)
        Me.TopPanel6.Controls.Add(Me.Label16)
        Me.TopPanel6.Controls.Add(Me.Label17)
        Me.TopPanel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel6.Name = "TopPanel6"
        Me.TopPanel6.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel6.TabIndex = 9
        '
        'lblQueryName6
        '
        Me.lblQueryName6.AutoSize = True
        Me.lblQueryName6.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName6.Name = "lblQueryName6"
        Me.lblQueryName6.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName6.TabIndex = 2
        Me.lblQueryName6.Text = "Untitled"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(36, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Query:"
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Image = CType(resources.GetObject("Label16.Image"), System.Drawing.Image)
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 32)
        Me.Label16.TabIndex = 4
        '
        'TopPanel7
        '
        Me.TopPanel7.BackColor = System.Drawing.Color.White
        Me.TopPanel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TopPanel7.Controls.Add(Me.lblQueryName7)
        Me.TopPanel7.Controls.Add(Me.Label20)
        Me.TopPanel7.Controls.Add(Me.Label21)
        Me.TopPanel7.Controls.Add(Me.Label22)
        Me.TopPanel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel7.Name = "TopPanel7"
        Me.TopPanel7.Size = New System.Drawing.Size(979, 36)
        Me.TopPanel7.TabIndex = 1
        '
        'lblQueryName7
        '
        Me.lblQueryName7.AutoSize = True
        Me.lblQueryName7.Location = New System.Drawing.Point(80, 11)
        Me.lblQueryName7.Name = "lblQueryName7"
        Me.lblQueryName7.Size = New System.Drawing.Size(43, 13)
        Me.lblQueryName7.TabIndex = 2
        Me.lblQueryName7.Text = "Untitled"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(36, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Query:"
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Image = CType(resources.GetObject("Label21.Image"), System.Drawing.Image)
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 32)
        Me.Label21.TabIndex = 3
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpSelectColumns
        Me.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.XtraTabControl1.Size = New System.Drawing.Size(985, 442)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpSelectWorld, Me.tpSelectColumns, Me.tpCalculatedColumns, Me.tpConditions, Me.tpEasyConditions1, Me.tpEasyConditions2, Me.tpSorting, Me.tpSQL, Me.tpViewResults, Me.tpQueryProperties, Me.tpPivotData, Me.tpFinished})
        '
        'tpSelectColumns
        '
        Me.tpSelectColumns.Controls.Add(Me.Panel5)
        Me.tpSelectColumns.Controls.Add(Me.Panel4)
        Me.tpSelectColumns.Controls.Add(Me.Panel3)
        Me.tpSelectColumns.Controls.Add(Me.Panel2)
        Me.tpSelectColumns.Controls.Add(Me.TopPanel1)
        Me.tpSelectColumns.Name = "tpSelectColumns"
        Me.tpSelectColumns.Size = New System.Drawing.Size(979, 416)
        Me.tpSelectColumns.Text = "Select Columns"
        '
        'tpSelectWorld
        '
        Me.tpSelectWorld.Controls.Add(Me.WorldsDirTree)
        Me.tpSelectWorld.Controls.Add(Me.Panel49)
        Me.tpSelectWorld.Controls.Add(Me.Panel48)
        Me.tpSelectWorld.Controls.Add(Me.Panel47)
        Me.tpSelectWorld.Controls.Add(Me.Panel7)
        Me.tpSelectWorld.Name = "tpSelectWorld"
        Me.tpSelectWorld.Size = New System.Drawing.Size(979, 416)
        Me.tpSelectWorld.Text = "Select World"
        '
        'WorldsDirTree
        '
        Me.WorldsDirTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cWorlds})
        Me.WorldsDirTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorldsDirTree.Location = New System.Drawing.Point(13, 29)
        Me.WorldsDirTree.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.WorldsDirTree.LookAndFeel.UseDefaultLookAndFeel = False
        Me.WorldsDirTree.LookAndFeel.UseWindowsXPTheme = True
        Me.WorldsDirTree.Name = "WorldsDirTree"
        Me.WorldsDirTree.OptionsBehavior.AllowIncrementalSearch = True
        Me.WorldsDirTree.OptionsBehavior.Editable = False
        Me.WorldsDirTree.OptionsBehavior.ExpandNodeOnDrag = False
        Me.WorldsDirTree.OptionsBehavior.ExpandNodesOnIncrementalSearch = True
        Me.WorldsDirTree.OptionsBehavior.ImmediateEditor = False
        Me.WorldsDirTree.OptionsBehavior.ResizeNodes = False
        Me.WorldsDirTree.OptionsMenu.EnableColumnMenu = False
        Me.WorldsDirTree.OptionsMenu.EnableFooterMenu = False
        Me.WorldsDirTree.OptionsView.ShowHorzLines = False
        Me.WorldsDirTree.OptionsView.ShowIndicator = False
        Me.WorldsDirTree.OptionsView.ShowVertLines = False
        Me.WorldsDirTree.RowHeight = 24
        Me.WorldsDirTree.Size = New System.Drawing.Size(953, 339)
        Me.WorldsDirTree.StateImageList = Me.WorldDirImages
        Me.WorldsDirTree.TabIndex = 4
        '
        'cWorlds
        '
        Me.cWorlds.Caption = "Worlds"
        Me.cWorlds.FieldName = "Worlds"
        Me.cWorlds.MinWidth = 41
        Me.cWorlds.Name = "cWorlds"
        Me.cWorlds.OptionsColumn.AllowEdit = False
        Me.cWorlds.OptionsColumn.AllowMove = False
        Me.cWorlds.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.cWorlds.OptionsColumn.AllowSort = False
        Me.cWorlds.OptionsColumn.ReadOnly = True
        Me.cWorlds.Visible = True
        Me.cWorlds.VisibleIndex = 0
        Me.cWorlds.Width = 100
        '
        'WorldDirImages
        '
        Me.WorldDirImages.ImageStream = CType(resources.GetObject("WorldDirImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.WorldDirImages.TransparentColor = System.Drawing.Color.Transparent
        Me.WorldDirImages.Images.SetKeyName(0, "folder24.gif")
        Me.WorldDirImages.Images.SetKeyName(1, "World24.gif")
        Me.WorldDirImages.Images.SetKeyName(2, "World24.gif")
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.Label23)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(13, 0)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(953, 29)
        Me.Panel49.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(4, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(308, 17)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Select the BlueSky World you would like to query"
        '
        'Panel48
        '
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel48.Location = New System.Drawing.Point(966, 0)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(13, 368)
        Me.Panel48.TabIndex = 2
        '
        'Panel47
        '
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel47.Location = New System.Drawing.Point(0, 0)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(13, 368)
        Me.Panel47.TabIndex = 1
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtSelectedWorldPath)
        Me.Panel7.Controls.Add(Me.txtSelectedWorld)
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(0, 368)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(979, 48)
        Me.Panel7.TabIndex = 0
        '
        'txtSelectedWorldPath
        '
        Me.txtSelectedWorldPath.Location = New System.Drawing.Point(513, 11)
        Me.txtSelectedWorldPath.Name = "txtSelectedWorldPath"
        Me.txtSelectedWorldPath.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.txtSelectedWorldPath.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.txtSelectedWorldPath.Properties.ReadOnly = True
        Me.txtSelectedWorldPath.Size = New System.Drawing.Size(340, 20)
        Me.txtSelectedWorldPath.TabIndex = 2
        Me.txtSelectedWorldPath.Visible = False
        '
        'txtSelectedWorld
        '
        Me.txtSelectedWorld.Location = New System.Drawing.Point(55, 11)
        Me.txtSelectedWorld.Name = "txtSelectedWorld"
        Me.txtSelectedWorld.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.txtSelectedWorld.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.txtSelectedWorld.Properties.ReadOnly = True
        Me.txtSelectedWorld.Size = New System.Drawing.Size(452, 20)
        Me.txtSelectedWorld.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "World: "
        '
        'tpCalculatedColumns
        '
        Me.tpCalculatedColumns.Controls.Add(Me.lstCalculatedColumns)
        Me.tpCalculatedColumns.Controls.Add(Me.Panel33)
        Me.tpCalculatedColumns.Controls.Add(Me.Panel31)
        Me.tpCalculatedColumns.Controls.Add(Me.Panel11)
        Me.tpCalculatedColumns.Controls.Add(Me.Panel12)
        Me.tpCalculatedColumns.Controls.Add(Me.Panel13)
        Me.tpCalculatedColumns.Controls.Add(Me.TopPanel2)
        Me.tpCalculatedColumns.Name = "tpCalculatedColumns"
        Me.tpCalculatedColumns.Size = New System.Drawing.Size(979, 416)
        Me.tpCalculatedColumns.Text = "Calculated Columns"
        '
        'lstCalculatedColumns
        '
        Me.lstCalculatedColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCalculatedColumns.Location = New System.Drawing.Point(35, 68)
        Me.lstCalculatedColumns.Name = "lstCalculatedColumns"
        Me.lstCalculatedColumns.Size = New System.Drawing.Size(802, 315)
        Me.lstCalculatedColumns.TabIndex = 9
        '
        'tpConditions
        '
        Me.tpConditions.Controls.Add(Me.lstConditions)
        Me.tpConditions.Controls.Add(Me.Panel34)
        Me.tpConditions.Controls.Add(Me.Panel32)
        Me.tpConditions.Controls.Add(Me.Panel15)
        Me.tpConditions.Controls.Add(Me.Panel16)
        Me.tpConditions.Controls.Add(Me.Panel17)
        Me.tpConditions.Controls.Add(Me.TopPanel3)
        Me.tpConditions.Name = "tpConditions"
        Me.tpConditions.Size = New System.Drawing.Size(979, 416)
        Me.tpConditions.Text = "Conditions"
        '
        'lstConditions
        '
        Me.lstConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstConditions.Location = New System.Drawing.Point(35, 68)
        Me.lstConditions.Name = "lstConditions"
        Me.lstConditions.Size = New System.Drawing.Size(802, 315)
        Me.lstConditions.TabIndex = 11
        '
        'tpEasyConditions1
        '
        Me.tpEasyConditions1.Controls.Add(Me.SelectFiltersTree)
        Me.tpEasyConditions1.Controls.Add(Me.Panel46)
        Me.tpEasyConditions1.Controls.Add(Me.Panel18)
        Me.tpEasyConditions1.Controls.Add(Me.Panel14)
        Me.tpEasyConditions1.Controls.Add(Me.Panel1)
        Me.tpEasyConditions1.Name = "tpEasyConditions1"
        Me.tpEasyConditions1.Size = New System.Drawing.Size(979, 416)
        Me.tpEasyConditions1.Text = "Easy Conditions 1"
        '
        'SelectFiltersTree
        '
        Me.SelectFiltersTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.SelectFiltersTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.SteelBlue
        Me.SelectFiltersTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectFiltersTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.SelectFiltersTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.SelectFiltersTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.SelectFiltersTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectFiltersTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.SelectFiltersTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.SelectFiltersTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.SelectFiltersTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.SelectFiltersTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectFiltersTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.SelectFiltersTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.SelectFiltersTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.SelectFiltersTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.SelectFiltersTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SelectFiltersTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.SelectFiltersTree.Appearance.TreeLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SelectFiltersTree.Appearance.TreeLine.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SelectFiltersTree.Appearance.TreeLine.Options.UseBackColor = True
        Me.SelectFiltersTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cFilterOn})
        Me.SelectFiltersTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectFiltersTree.Location = New System.Drawing.Point(16, 37)
        Me.SelectFiltersTree.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.SelectFiltersTree.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SelectFiltersTree.LookAndFeel.UseWindowsXPTheme = True
        Me.SelectFiltersTree.Name = "SelectFiltersTree"
        Me.SelectFiltersTree.OptionsBehavior.DragNodes = True
        Me.SelectFiltersTree.OptionsBehavior.Editable = False
        Me.SelectFiltersTree.OptionsBehavior.ImmediateEditor = False
        Me.SelectFiltersTree.OptionsBehavior.KeepSelectedOnClick = False
        Me.SelectFiltersTree.OptionsBehavior.ResizeNodes = False
        Me.SelectFiltersTree.OptionsBehavior.ShowToolTips = False
        Me.SelectFiltersTree.OptionsBehavior.UseTabKey = True
        Me.SelectFiltersTree.OptionsMenu.EnableColumnMenu = False
        Me.SelectFiltersTree.OptionsMenu.EnableFooterMenu = False
        Me.SelectFiltersTree.OptionsSelection.MultiSelect = True
        Me.SelectFiltersTree.OptionsView.ShowCheckBoxes = True
        Me.SelectFiltersTree.OptionsView.ShowHorzLines = False
        Me.SelectFiltersTree.OptionsView.ShowIndicator = False
        Me.SelectFiltersTree.OptionsView.ShowVertLines = False
        Me.SelectFiltersTree.Size = New System.Drawing.Size(947, 366)
        Me.SelectFiltersTree.StateImageList = Me.WorldTreeImages
        Me.SelectFiltersTree.TabIndex = 7
        Me.SelectFiltersTree.TreeLevelWidth = 12
        '
        'cFilterOn
        '
        Me.cFilterOn.Caption = "Filter On..."
        Me.cFilterOn.FieldName = "FilterOn"
        Me.cFilterOn.MinWidth = 49
        Me.cFilterOn.Name = "cFilterOn"
        Me.cFilterOn.OptionsColumn.AllowEdit = False
        Me.cFilterOn.OptionsColumn.AllowMove = False
        Me.cFilterOn.OptionsColumn.AllowSort = False
        Me.cFilterOn.OptionsColumn.ReadOnly = True
        Me.cFilterOn.Visible = True
        Me.cFilterOn.VisibleIndex = 0
        Me.cFilterOn.Width = 92
        '
        'Panel46
        '
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel46.Location = New System.Drawing.Point(16, 403)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(947, 13)
        Me.Panel46.TabIndex = 6
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel18.Location = New System.Drawing.Point(963, 37)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(16, 379)
        Me.Panel18.TabIndex = 4
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel14.Location = New System.Drawing.Point(0, 37)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(16, 379)
        Me.Panel14.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(979, 37)
        Me.Panel1.TabIndex = 2
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(17, 11)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(362, 17)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Conditions - Step 1:  Select the fields you want to Filter on"
        '
        'tpEasyConditions2
        '
        Me.tpEasyConditions2.Controls.Add(Me.cScroller)
        Me.tpEasyConditions2.Controls.Add(Me.SplitterControl2)
        Me.tpEasyConditions2.Controls.Add(Me.ConditionsGrid)
        Me.tpEasyConditions2.Controls.Add(Me.Panel50)
        Me.tpEasyConditions2.Controls.Add(Me.Panel22)
        Me.tpEasyConditions2.Controls.Add(Me.Panel26)
        Me.tpEasyConditions2.Controls.Add(Me.Panel43)
        Me.tpEasyConditions2.Name = "tpEasyConditions2"
        Me.tpEasyConditions2.Size = New System.Drawing.Size(979, 416)
        Me.tpEasyConditions2.Text = "Easy Conditions 2"
        '
        'cScroller
        '
        Me.cScroller.Appearance.BackColor = System.Drawing.Color.White
        Me.cScroller.Appearance.Options.UseBackColor = True
        Me.cScroller.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cScroller.Location = New System.Drawing.Point(14, 37)
        Me.cScroller.Name = "cScroller"
        Me.cScroller.Size = New System.Drawing.Size(951, 204)
        Me.cScroller.TabIndex = 11
        '
        'SplitterControl2
        '
        Me.SplitterControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl2.Location = New System.Drawing.Point(14, 241)
        Me.SplitterControl2.Name = "SplitterControl2"
        Me.SplitterControl2.Size = New System.Drawing.Size(951, 5)
        Me.SplitterControl2.TabIndex = 13
        Me.SplitterControl2.TabStop = False
        '
        'ConditionsGrid
        '
        Me.ConditionsGrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ConditionsGrid.Location = New System.Drawing.Point(14, 246)
        Me.ConditionsGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.ConditionsGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ConditionsGrid.LookAndFeel.UseWindowsXPTheme = True
        Me.ConditionsGrid.MainView = Me.ConditionsGridView
        Me.ConditionsGrid.Name = "ConditionsGrid"
        Me.ConditionsGrid.Size = New System.Drawing.Size(951, 159)
        Me.ConditionsGrid.TabIndex = 12
        Me.ConditionsGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ConditionsGridView})
        '
        'ConditionsGridView
        '
        Me.ConditionsGridView.Appearance.FocusedCell.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ConditionsGridView.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.ConditionsGridView.Appearance.FocusedCell.Options.UseBackColor = True
        Me.ConditionsGridView.Appearance.FocusedCell.Options.UseForeColor = True
        Me.ConditionsGridView.Appearance.FocusedRow.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ConditionsGridView.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.ConditionsGridView.Appearance.FocusedRow.Options.UseBackColor = True
        Me.ConditionsGridView.Appearance.FocusedRow.Options.UseForeColor = True
        Me.ConditionsGridView.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ConditionsGridView.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.ConditionsGridView.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.ConditionsGridView.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.ConditionsGridView.GridControl = Me.ConditionsGrid
        Me.ConditionsGridView.Name = "ConditionsGridView"
        Me.ConditionsGridView.OptionsBehavior.AutoSelectAllInEditor = False
        Me.ConditionsGridView.OptionsBehavior.Editable = False
        Me.ConditionsGridView.OptionsCustomization.AllowFilter = False
        Me.ConditionsGridView.OptionsDetail.EnableMasterViewMode = False
        Me.ConditionsGridView.OptionsDetail.ShowDetailTabs = False
        Me.ConditionsGridView.OptionsMenu.EnableFooterMenu = False
        Me.ConditionsGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.ConditionsGridView.OptionsSelection.MultiSelect = True
        Me.ConditionsGridView.OptionsView.EnableAppearanceEvenRow = True
        Me.ConditionsGridView.OptionsView.ShowDetailButtons = False
        Me.ConditionsGridView.OptionsView.ShowGroupPanel = False
        Me.ConditionsGridView.OptionsView.ShowIndicator = False
        '
        'Panel50
        '
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel50.Location = New System.Drawing.Point(14, 405)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(951, 11)
        Me.Panel50.TabIndex = 9
        '
        'Panel22
        '
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel22.Location = New System.Drawing.Point(965, 37)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(14, 379)
        Me.Panel22.TabIndex = 7
        '
        'Panel26
        '
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel26.Location = New System.Drawing.Point(0, 37)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(14, 379)
        Me.Panel26.TabIndex = 6
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.Label25)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(0, 0)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(979, 37)
        Me.Panel43.TabIndex = 5
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(17, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(454, 17)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Conditions - Step 2:  Select the values you want to include in your report"
        '
        'tpSorting
        '
        Me.tpSorting.Controls.Add(Me.SortsTree)
        Me.tpSorting.Controls.Add(Me.pnlSortingTop)
        Me.tpSorting.Controls.Add(Me.pnlSortingRightInner)
        Me.tpSorting.Controls.Add(Me.pnlSortingRight)
        Me.tpSorting.Controls.Add(Me.pnlSortingLeft)
        Me.tpSorting.Controls.Add(Me.Panel21)
        Me.tpSorting.Controls.Add(Me.TopPanel4)
        Me.tpSorting.Name = "tpSorting"
        Me.tpSorting.Size = New System.Drawing.Size(979, 416)
        Me.tpSorting.Text = "Sorting"
        '
        'SortsTree
        '
        Me.SortsTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.SortsTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.Silver
        Me.SortsTree.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.SortsTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SortsTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.SortsTree.Appearance.FocusedCell.Options.UseForeColor = True
        Me.SortsTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.SortsTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.Silver
        Me.SortsTree.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.SortsTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SortsTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.SortsTree.Appearance.FocusedRow.Options.UseForeColor = True
        Me.SortsTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.SortsTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.Silver
        Me.SortsTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.SortsTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SortsTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.SortsTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.SortsTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.SortsTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.Silver
        Me.SortsTree.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.SortsTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SortsTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.SortsTree.Appearance.SelectedRow.Options.UseForeColor = True
        Me.SortsTree.Appearance.TreeLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SortsTree.Appearance.TreeLine.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SortsTree.Appearance.TreeLine.Options.UseBackColor = True
        Me.SortsTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cColumnName, Me.cASCDESC})
        Me.SortsTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SortsTree.Location = New System.Drawing.Point(35, 68)
        Me.SortsTree.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.SortsTree.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SortsTree.LookAndFeel.UseWindowsXPTheme = True
        Me.SortsTree.Name = "SortsTree"
        Me.SortsTree.OptionsBehavior.Editable = False
        Me.SortsTree.OptionsBehavior.ImmediateEditor = False
        Me.SortsTree.OptionsBehavior.KeepSelectedOnClick = False
        Me.SortsTree.OptionsBehavior.ResizeNodes = False
        Me.SortsTree.OptionsBehavior.ShowToolTips = False
        Me.SortsTree.OptionsBehavior.UseTabKey = True
        Me.SortsTree.OptionsMenu.EnableColumnMenu = False
        Me.SortsTree.OptionsMenu.EnableFooterMenu = False
        Me.SortsTree.OptionsView.ShowHorzLines = False
        Me.SortsTree.OptionsView.ShowIndicator = False
        Me.SortsTree.OptionsView.ShowVertLines = False
        Me.SortsTree.Size = New System.Drawing.Size(802, 315)
        Me.SortsTree.StateImageList = Me.WorldTreeImages
        Me.SortsTree.TabIndex = 15
        Me.SortsTree.TreeLevelWidth = 12
        '
        'cColumnName
        '
        Me.cColumnName.Caption = "Column Name"
        Me.cColumnName.FieldName = "ColumnName"
        Me.cColumnName.MinWidth = 33
        Me.cColumnName.Name = "cColumnName"
        Me.cColumnName.OptionsColumn.AllowEdit = False
        Me.cColumnName.OptionsColumn.AllowMove = False
        Me.cColumnName.OptionsColumn.AllowSort = False
        Me.cColumnName.OptionsColumn.ReadOnly = True
        Me.cColumnName.Visible = True
        Me.cColumnName.VisibleIndex = 0
        Me.cColumnName.Width = 92
        '
        'cASCDESC
        '
        Me.cASCDESC.Caption = "Ascending / Descending"
        Me.cASCDESC.FieldName = "ASCDESC"
        Me.cASCDESC.Name = "cASCDESC"
        Me.cASCDESC.OptionsColumn.AllowEdit = False
        Me.cASCDESC.OptionsColumn.AllowMove = False
        Me.cASCDESC.OptionsColumn.AllowSort = False
        Me.cASCDESC.OptionsColumn.ReadOnly = True
        Me.cASCDESC.Visible = True
        Me.cASCDESC.VisibleIndex = 1
        '
        'tpSQL
        '
        Me.tpSQL.Controls.Add(Me.SQLPanel)
        Me.tpSQL.Controls.Add(Me.Panel23)
        Me.tpSQL.Controls.Add(Me.Panel24)
        Me.tpSQL.Controls.Add(Me.Panel25)
        Me.tpSQL.Controls.Add(Me.TopPanel5)
        Me.tpSQL.Name = "tpSQL"
        Me.tpSQL.Size = New System.Drawing.Size(979, 416)
        Me.tpSQL.Text = "SQL"
        '
        'tpViewResults
        '
        Me.tpViewResults.Controls.Add(Me.Panel27)
        Me.tpViewResults.Controls.Add(Me.Panel28)
        Me.tpViewResults.Controls.Add(Me.Panel29)
        Me.tpViewResults.Controls.Add(Me.Panel30)
        Me.tpViewResults.Controls.Add(Me.TopPanel6)
        Me.tpViewResults.Name = "tpViewResults"
        Me.tpViewResults.Size = New System.Drawing.Size(979, 416)
        Me.tpViewResults.Text = "View Results"
        '
        'tpQueryProperties
        '
        Me.tpQueryProperties.Controls.Add(Me.chkSingleSelection)
        Me.tpQueryProperties.Controls.Add(Me.chkShowSQLTab)
        Me.tpQueryProperties.Controls.Add(Me.txtQueryName)
        Me.tpQueryProperties.Controls.Add(Me.LabelControl6)
        Me.tpQueryProperties.Controls.Add(Me.chkPublish)
        Me.tpQueryProperties.Controls.Add(Me.txtQueryDescription)
        Me.tpQueryProperties.Controls.Add(Me.LabelControl5)
        Me.tpQueryProperties.Controls.Add(Me.TopPanel7)
        Me.tpQueryProperties.Name = "tpQueryProperties"
        Me.tpQueryProperties.Size = New System.Drawing.Size(979, 416)
        Me.tpQueryProperties.Text = "Properties"
        '
        'chkSingleSelection
        '
        Me.chkSingleSelection.Location = New System.Drawing.Point(15, 224)
        Me.chkSingleSelection.Name = "chkSingleSelection"
        Me.chkSingleSelection.Properties.Caption = "Only allow ONE item to be selected from the list."
        Me.chkSingleSelection.Size = New System.Drawing.Size(370, 19)
        ToolTipTitleItem12.Text = "Single Selection"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Only allow the user to select one list item at a time."
        SuperToolTip11.Items.Add(ToolTipTitleItem12)
        SuperToolTip11.Items.Add(ToolTipItem11)
        Me.chkSingleSelection.SuperTip = SuperToolTip11
        Me.chkSingleSelection.TabIndex = 2
        Me.chkSingleSelection.Visible = False
        '
        'chkShowSQLTab
        '
        Me.chkShowSQLTab.Location = New System.Drawing.Point(15, 291)
        Me.chkShowSQLTab.Name = "chkShowSQLTab"
        Me.chkShowSQLTab.Properties.Caption = "Show the SQL Tab"
        Me.chkShowSQLTab.Size = New System.Drawing.Size(370, 19)
        ToolTipTitleItem13.Text = "Show the SQL Tab"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "This option makes the SQL tab visible.  Useful if you know SQL and want to do som" & _
            "e investigation or debugging. "
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Help"
        SuperToolTip12.Items.Add(ToolTipTitleItem13)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip12.Items.Add(ToolTipTitleItem14)
        Me.chkShowSQLTab.SuperTip = SuperToolTip12
        Me.chkShowSQLTab.TabIndex = 3
        '
        'txtQueryName
        '
        Me.txtQueryName.Location = New System.Drawing.Point(17, 70)
        Me.txtQueryName.Name = "txtQueryName"
        Me.txtQueryName.Properties.MaxLength = 128
        Me.txtQueryName.Size = New System.Drawing.Size(599, 20)
        Me.txtQueryName.TabIndex = 0
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(17, 54)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(87, 13)
        Me.LabelControl6.TabIndex = 5
        Me.LabelControl6.Text = "Descriptive Name:"
        '
        'chkPublish
        '
        Me.chkPublish.Location = New System.Drawing.Point(15, 355)
        Me.chkPublish.Name = "chkPublish"
        Me.chkPublish.Properties.Caption = "Publish this query to the Portal"
        Me.chkPublish.Size = New System.Drawing.Size(370, 19)
        ToolTipTitleItem15.Text = "Publish"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = resources.GetString("ToolTipItem13.Text")
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Help"
        SuperToolTip13.Items.Add(ToolTipTitleItem15)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip13.Items.Add(ToolTipTitleItem16)
        Me.chkPublish.SuperTip = SuperToolTip13
        Me.chkPublish.TabIndex = 4
        Me.chkPublish.Visible = False
        '
        'txtQueryDescription
        '
        Me.txtQueryDescription.Location = New System.Drawing.Point(16, 116)
        Me.txtQueryDescription.Name = "txtQueryDescription"
        Me.txtQueryDescription.Properties.AcceptsTab = True
        Me.txtQueryDescription.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQueryDescription.Properties.Appearance.Options.UseFont = True
        Me.txtQueryDescription.Properties.MaxLength = 500
        Me.txtQueryDescription.Size = New System.Drawing.Size(600, 89)
        Me.txtQueryDescription.TabIndex = 1
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(17, 99)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl5.TabIndex = 2
        Me.LabelControl5.Text = "Description:"
        '
        'tpPivotData
        '
        Me.tpPivotData.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.tpPivotData.Appearance.PageClient.Options.UseBackColor = True
        Me.tpPivotData.Controls.Add(Me.Panel52)
        Me.tpPivotData.Name = "tpPivotData"
        Me.tpPivotData.Size = New System.Drawing.Size(979, 416)
        Me.tpPivotData.Text = "Pivot Data"
        '
        'Panel52
        '
        Me.Panel52.BackColor = System.Drawing.Color.White
        Me.Panel52.Controls.Add(Me.PivotPreviewGrid)
        Me.Panel52.Controls.Add(Me.Panel53)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel52.Location = New System.Drawing.Point(0, 0)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(979, 416)
        Me.Panel52.TabIndex = 0
        '
        'PivotPreviewGrid
        '
        Me.PivotPreviewGrid.ContextMenuStrip = Me.ContextMenuPivotTab
        Me.PivotPreviewGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotPreviewGrid.Location = New System.Drawing.Point(0, 109)
        Me.PivotPreviewGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.PivotPreviewGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PivotPreviewGrid.LookAndFeel.UseWindowsXPTheme = True
        Me.PivotPreviewGrid.MainView = Me.gvPivotData
        Me.PivotPreviewGrid.Name = "PivotPreviewGrid"
        Me.PivotPreviewGrid.Size = New System.Drawing.Size(979, 307)
        Me.PivotPreviewGrid.TabIndex = 1
        Me.PivotPreviewGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvPivotData})
        '
        'ContextMenuPivotTab
        '
        Me.ContextMenuPivotTab.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportPivotData, Me.mnuCopyPivotDataToClipboard})
        Me.ContextMenuPivotTab.Name = "ContextMenuPivotTab"
        Me.ContextMenuPivotTab.Size = New System.Drawing.Size(172, 48)
        '
        'mnuExportPivotData
        '
        Me.mnuExportPivotData.Name = "mnuExportPivotData"
        Me.mnuExportPivotData.Size = New System.Drawing.Size(171, 22)
        Me.mnuExportPivotData.Text = "Export Data"
        '
        'mnuCopyPivotDataToClipboard
        '
        Me.mnuCopyPivotDataToClipboard.Name = "mnuCopyPivotDataToClipboard"
        Me.mnuCopyPivotDataToClipboard.Size = New System.Drawing.Size(171, 22)
        Me.mnuCopyPivotDataToClipboard.Text = "Copy to Clipboard"
        '
        'gvPivotData
        '
        Me.gvPivotData.GridControl = Me.PivotPreviewGrid
        Me.gvPivotData.Name = "gvPivotData"
        Me.gvPivotData.OptionsBehavior.Editable = False
        Me.gvPivotData.OptionsCustomization.AllowColumnMoving = False
        Me.gvPivotData.OptionsCustomization.AllowFilter = False
        Me.gvPivotData.OptionsCustomization.AllowGroup = False
        Me.gvPivotData.OptionsSelection.MultiSelect = True
        Me.gvPivotData.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.gvPivotData.OptionsView.ColumnAutoWidth = False
        Me.gvPivotData.OptionsView.ShowGroupPanel = False
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.Panel54)
        Me.Panel53.Controls.Add(Me.ProgressBar2)
        Me.Panel53.Controls.Add(Me.btnPivotPreview)
        Me.Panel53.Controls.Add(Me.chkDoPostPivoting)
        Me.Panel53.Controls.Add(Me.Label35)
        Me.Panel53.Controls.Add(Me.cboPivotFields)
        Me.Panel53.Controls.Add(Me.lblSelectPivotColumn)
        Me.Panel53.Controls.Add(Me.Label29)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(0, 0)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(979, 109)
        Me.Panel53.TabIndex = 0
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.llAdvancedPivotOptions)
        Me.Panel54.Controls.Add(Me.lblPivotConfiguration)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel54.Location = New System.Drawing.Point(888, 0)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(91, 109)
        Me.Panel54.TabIndex = 10
        '
        'llAdvancedPivotOptions
        '
        Me.llAdvancedPivotOptions.AutoSize = True
        Me.llAdvancedPivotOptions.Location = New System.Drawing.Point(9, 75)
        Me.llAdvancedPivotOptions.Name = "llAdvancedPivotOptions"
        Me.llAdvancedPivotOptions.Size = New System.Drawing.Size(71, 13)
        Me.llAdvancedPivotOptions.TabIndex = 1
        Me.llAdvancedPivotOptions.TabStop = True
        Me.llAdvancedPivotOptions.Text = "Advanced >>"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.EditValue = 0
        Me.ProgressBar2.Enabled = False
        Me.ProgressBar2.Location = New System.Drawing.Point(173, 80)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.ShowToolTips = False
        Me.ProgressBar2.Size = New System.Drawing.Size(141, 23)
        Me.ProgressBar2.TabIndex = 9
        '
        'btnPivotPreview
        '
        Me.btnPivotPreview.Location = New System.Drawing.Point(15, 80)
        Me.btnPivotPreview.Name = "btnPivotPreview"
        Me.btnPivotPreview.Size = New System.Drawing.Size(152, 23)
        Me.btnPivotPreview.TabIndex = 8
        Me.btnPivotPreview.Text = "Preview the final output"
        '
        'chkDoPostPivoting
        '
        Me.chkDoPostPivoting.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkDoPostPivoting.Location = New System.Drawing.Point(207, 29)
        Me.chkDoPostPivoting.Name = "chkDoPostPivoting"
        Me.chkDoPostPivoting.Properties.AutoHeight = False
        Me.chkDoPostPivoting.Properties.Caption = ""
        Me.chkDoPostPivoting.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style2
        Me.chkDoPostPivoting.Properties.LookAndFeel.SkinName = "Money Twins"
        Me.chkDoPostPivoting.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.chkDoPostPivoting.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkDoPostPivoting.Properties.LookAndFeel.UseWindowsXPTheme = True
        Me.chkDoPostPivoting.Size = New System.Drawing.Size(48, 20)
        Me.chkDoPostPivoting.TabIndex = 6
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(12, 30)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(189, 17)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "I also need to pivot my data: "
        '
        'cboPivotFields
        '
        Me.cboPivotFields.Location = New System.Drawing.Point(290, 54)
        Me.cboPivotFields.Name = "cboPivotFields"
        Me.cboPivotFields.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPivotFields.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.cboPivotFields.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cboPivotFields.Properties.LookAndFeel.UseWindowsXPTheme = True
        Me.cboPivotFields.Size = New System.Drawing.Size(251, 20)
        Me.cboPivotFields.TabIndex = 3
        '
        'lblSelectPivotColumn
        '
        Me.lblSelectPivotColumn.AutoSize = True
        Me.lblSelectPivotColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectPivotColumn.ForeColor = System.Drawing.Color.Black
        Me.lblSelectPivotColumn.Location = New System.Drawing.Point(12, 57)
        Me.lblSelectPivotColumn.Name = "lblSelectPivotColumn"
        Me.lblSelectPivotColumn.Size = New System.Drawing.Size(272, 13)
        Me.lblSelectPivotColumn.TabIndex = 2
        Me.lblSelectPivotColumn.Text = "Select a column that you would like to pivot the data on:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(11, 12)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(53, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Pivoting"
        '
        'tpFinished
        '
        Me.tpFinished.Controls.Add(Me.lblQueryProperties)
        Me.tpFinished.Controls.Add(Me.btnQueryProperties)
        Me.tpFinished.Controls.Add(Me.btnSaveAndCloseButton)
        Me.tpFinished.Controls.Add(Me.btnSaveAndRunButton)
        Me.tpFinished.Controls.Add(Me.Panel51)
        Me.tpFinished.Controls.Add(Me.Label33)
        Me.tpFinished.Controls.Add(Me.Label32)
        Me.tpFinished.Controls.Add(Me.Label31)
        Me.tpFinished.Controls.Add(Me.Label30)
        Me.tpFinished.Controls.Add(Me.Label26)
        Me.tpFinished.Name = "tpFinished"
        Me.tpFinished.Size = New System.Drawing.Size(979, 416)
        Me.tpFinished.Text = "Finished"
        '
        'lblQueryProperties
        '
        Me.lblQueryProperties.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblQueryProperties.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblQueryProperties.Location = New System.Drawing.Point(191, 40)
        Me.lblQueryProperties.Name = "lblQueryProperties"
        Me.lblQueryProperties.Size = New System.Drawing.Size(258, 50)
        Me.lblQueryProperties.TabIndex = 16
        Me.lblQueryProperties.Text = "Click this button to select additional query options and enter a description for " & _
            "users to see throughout the BlueSky Enterprise system"
        '
        'btnQueryProperties
        '
        Me.btnQueryProperties.Appearance.Options.UseTextOptions = True
        Me.btnQueryProperties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnQueryProperties.Image = CType(resources.GetObject("btnQueryProperties.Image"), System.Drawing.Image)
        Me.btnQueryProperties.Location = New System.Drawing.Point(34, 35)
        Me.btnQueryProperties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.btnQueryProperties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnQueryProperties.Name = "btnQueryProperties"
        Me.btnQueryProperties.Size = New System.Drawing.Size(137, 50)
        Me.btnQueryProperties.TabIndex = 0
        Me.btnQueryProperties.Text = "Additional Query Properties"
        Me.btnQueryProperties.Visible = False
        '
        'btnSaveAndCloseButton
        '
        Me.btnSaveAndCloseButton.Image = CType(resources.GetObject("btnSaveAndCloseButton.Image"), System.Drawing.Image)
        Me.btnSaveAndCloseButton.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSaveAndCloseButton.Location = New System.Drawing.Point(34, 255)
        Me.btnSaveAndCloseButton.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.btnSaveAndCloseButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSaveAndCloseButton.Name = "btnSaveAndCloseButton"
        Me.btnSaveAndCloseButton.Size = New System.Drawing.Size(137, 64)
        Me.btnSaveAndCloseButton.TabIndex = 2
        Me.btnSaveAndCloseButton.Text = "Just Save it"
        '
        'btnSaveAndRunButton
        '
        Me.btnSaveAndRunButton.Image = CType(resources.GetObject("btnSaveAndRunButton.Image"), System.Drawing.Image)
        Me.btnSaveAndRunButton.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSaveAndRunButton.Location = New System.Drawing.Point(34, 171)
        Me.btnSaveAndRunButton.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.btnSaveAndRunButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSaveAndRunButton.Name = "btnSaveAndRunButton"
        Me.btnSaveAndRunButton.Size = New System.Drawing.Size(137, 64)
        Me.btnSaveAndRunButton.TabIndex = 1
        Me.btnSaveAndRunButton.Text = "Run it!"
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.lblLogo)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel51.Location = New System.Drawing.Point(863, 0)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(116, 416)
        Me.Panel51.TabIndex = 12
        '
        'lblLogo
        '
        Me.lblLogo.BackColor = System.Drawing.Color.White
        Me.lblLogo.Image = CType(resources.GetObject("lblLogo.Image"), System.Drawing.Image)
        Me.lblLogo.Location = New System.Drawing.Point(3, 1)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.Size = New System.Drawing.Size(112, 79)
        Me.lblLogo.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(191, 279)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(258, 43)
        Me.Label33.TabIndex = 11
        Me.Label33.Text = "Click this button to Save your changes and Close this window, but the data will n" & _
            "ot be refreshed until you manually refresh it."
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(191, 192)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(258, 43)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "Click this button to Save your changes and then Run this query to refresh the dat" & _
            "a."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(191, 256)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(106, 17)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Save and Close:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(191, 171)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(99, 17)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Save and Run:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(30, 118)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(232, 23)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Finished!  Do you want to:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "SaveAndRunUp.jpg")
        Me.ImageList1.Images.SetKeyName(1, "SaveAndRunDown.jpg")
        Me.ImageList1.Images.SetKeyName(2, "SaveAndCloseUp.jpg")
        Me.ImageList1.Images.SetKeyName(3, "SaveAndCloseDown.jpg")
        '
        'bWorkerThread
        '
        Me.bWorkerThread.WorkerSupportsCancellation = True
        '
        'bwInitWS
        '
        Me.bwInitWS.WorkerSupportsCancellation = True
        '
        'ResultsMessageTimer
        '
        Me.ResultsMessageTimer.Interval = 1000
        '
        'WorldQueryBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Name = "WorldQueryBuilder"
        Me.Size = New System.Drawing.Size(985, 442)
        Me.TopPanel1.ResumeLayout(False)
        Me.TopPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        CType(Me.cboPostDateFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel37.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.SelectedPanel.ResumeLayout(False)
        CType(Me.SelectedTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorldTreePanel.ResumeLayout(False)
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        CType(Me.lblWorldName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.TopPanel2.ResumeLayout(False)
        Me.TopPanel2.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.TopPanel3.ResumeLayout(False)
        Me.TopPanel3.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel40.ResumeLayout(False)
        Me.TopPanel4.ResumeLayout(False)
        Me.TopPanel4.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        CType(Me.cboJoinSyntax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel41.ResumeLayout(False)
        Me.TopPanel5.ResumeLayout(False)
        Me.TopPanel5.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.pnlSortingTop.ResumeLayout(False)
        Me.pnlSortingTop.PerformLayout()
        Me.pnlSortingRightInner.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.pnlResultsMessage.ResumeLayout(False)
        CType(Me.ViewGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel44.ResumeLayout(False)
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel30.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.TopPanel6.ResumeLayout(False)
        Me.TopPanel6.PerformLayout()
        Me.TopPanel7.ResumeLayout(False)
        Me.TopPanel7.PerformLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpSelectColumns.ResumeLayout(False)
        Me.tpSelectWorld.ResumeLayout(False)
        CType(Me.WorldsDirTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.txtSelectedWorldPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSelectedWorld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCalculatedColumns.ResumeLayout(False)
        CType(Me.lstCalculatedColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpConditions.ResumeLayout(False)
        CType(Me.lstConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEasyConditions1.ResumeLayout(False)
        CType(Me.SelectFiltersTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tpEasyConditions2.ResumeLayout(False)
        CType(Me.ConditionsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConditionsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.tpSorting.ResumeLayout(False)
        CType(Me.SortsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSQL.ResumeLayout(False)
        Me.tpViewResults.ResumeLayout(False)
        Me.tpQueryProperties.ResumeLayout(False)
        Me.tpQueryProperties.PerformLayout()
        CType(Me.chkSingleSelection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowSQLTab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQueryName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPublish.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQueryDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPivotData.ResumeLayout(False)
        Me.Panel52.ResumeLayout(False)
        CType(Me.PivotPreviewGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuPivotTab.ResumeLayout(False)
        CType(Me.gvPivotData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        CType(Me.ProgressBar2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoPostPivoting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPivotFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFinished.ResumeLayout(False)
        Me.tpFinished.PerformLayout()
        Me.Panel51.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
