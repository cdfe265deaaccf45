Namespace QueryDesignObjects
Partial Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PivotReportForm))
        Dim SideBySideBarSeriesLabel1 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip42 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip43 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip48 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip44 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip45 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip46 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip49 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip50 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip51 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.BottomFullPanel = New System.Windows.Forms.Panel
        Me.ViewTabs = New DevExpress.XtraTab.XtraTabControl
        Me.ViewContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNewView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRenameView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeleteView = New System.Windows.Forms.ToolStripMenuItem
        Me.tpDefault = New DevExpress.XtraTab.XtraTabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ProgressBar = New DevExpress.XtraEditors.MarqueeProgressBarControl
        Me.grd = New DevExpress.XtraPivotGrid.PivotGridControl
        Me.grdMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGridFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveFormattingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AggregationTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeSUM = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeAVG = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeMIN = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeMAX = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeCount = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeStdDev = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeStdDevP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeVar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAggrTypeVarP = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuChangeColumnHeader = New System.Windows.Forms.ToolStripMenuItem
        Me.HeaderAlignmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnHeaderLeftAligned = New System.Windows.Forms.ToolStripMenuItem
        Me.btnHeaderCenterAligned = New System.Windows.Forms.ToolStripMenuItem
        Me.btnHeaderRightAligned = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.LeftAllColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CenterAllColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RightAllColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSummaryVariation = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSetAsProgressBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveProgressBar = New System.Windows.Forms.ToolStripMenuItem
        Me.KPIGraphicsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPINone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPICylinders = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIFaces = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIGauges = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIRoadSigns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIShapes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIStandardArrows = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIStatusArrows = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIThermometer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPITrafficLights = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIVarianceArrow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIReversedCylinders = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIReversedGauges = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIReversedThermometers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKPIReversedStatusArrows = New System.Windows.Forms.ToolStripMenuItem
        Me.HeaderImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Chart = New DevExpress.XtraCharts.ChartControl
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.lblStatus = New DevExpress.XtraBars.BarStaticItem
        Me.lblSummation = New DevExpress.XtraBars.BarStaticItem
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.btnWorkbookProperties = New DevExpress.XtraBars.BarButtonItem
        Me.btnAlert = New DevExpress.XtraBars.BarButtonItem
        Me.bbFormat = New DevExpress.XtraBars.BarButtonItem
        Me.btnShowEditor = New DevExpress.XtraBars.BarButtonItem
        Me.btnRemoveFilters = New DevExpress.XtraBars.BarButtonItem
        Me.btnFilterLists = New DevExpress.XtraBars.BarButtonItem
        Me.btnCustomGrouping = New DevExpress.XtraBars.BarButtonItem
        Me.bbExceptionHighlighting = New DevExpress.XtraBars.BarButtonItem
        Me.btnTotalsFormatting = New DevExpress.XtraBars.BarSubItem
        Me.btnAppearanceProperties = New DevExpress.XtraBars.BarSubItem
        Me.btnCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnSelectedCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnTotalCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnGrandTotalCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnShowColumnGrandTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowColumnTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowRowGrandTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowRowTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnUseCompactHierarchy = New DevExpress.XtraBars.BarCheckItem
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.btnShowTotalsFar = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowTotalsNear = New DevExpress.XtraBars.BarCheckItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.btnDataItemsInColumnArea = New DevExpress.XtraBars.BarCheckItem
        Me.btnDataItemsInRowArea = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowGrandTotalsForSingleValues = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowTotalsForSingleValues = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowCustomTotalsForSingleValues = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowAllHeaders = New DevExpress.XtraBars.BarButtonItem
        Me.btnHideAllHeaders = New DevExpress.XtraBars.BarButtonItem
        Me.btnShowColumnHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowRowHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowDataHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowFilterHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowHorizontalLines = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowVerticalLines = New DevExpress.XtraBars.BarCheckItem
        Me.btnFunctions = New DevExpress.XtraBars.BarButtonItem
        Me.btnExport = New DevExpress.XtraBars.BarSubItem
        Me.bbExportToExcel = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToText = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToPDF = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToHTML = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToXML = New DevExpress.XtraBars.BarButtonItem
        Me.btnDollars = New DevExpress.XtraBars.BarButtonItem
        Me.btnCommas = New DevExpress.XtraBars.BarButtonItem
        Me.btnAddDecimals = New DevExpress.XtraBars.BarButtonItem
        Me.btnSubtractDecimals = New DevExpress.XtraBars.BarButtonItem
        Me.btnBestFitColumns = New DevExpress.XtraBars.BarButtonItem
        Me.btnChartTypes = New DevExpress.XtraBars.BarSubItem
        Me.btnBar = New DevExpress.XtraBars.BarButtonItem
        Me.btnStackedBar = New DevExpress.XtraBars.BarButtonItem
        Me.btnFullStackedBar = New DevExpress.XtraBars.BarButtonItem
        Me.btnPie = New DevExpress.XtraBars.BarButtonItem
        Me.btnDoughnut = New DevExpress.XtraBars.BarButtonItem
        Me.btnPoint = New DevExpress.XtraBars.BarButtonItem
        Me.btnLine = New DevExpress.XtraBars.BarButtonItem
        Me.btnStepLine = New DevExpress.XtraBars.BarButtonItem
        Me.btnSpline = New DevExpress.XtraBars.BarButtonItem
        Me.btnArea = New DevExpress.XtraBars.BarButtonItem
        Me.btnSplineArea = New DevExpress.XtraBars.BarButtonItem
        Me.btnPie3D = New DevExpress.XtraBars.BarButtonItem
        Me.btnDoughnut3D = New DevExpress.XtraBars.BarButtonItem
        Me.btnBar3D = New DevExpress.XtraBars.BarButtonItem
        Me.btnLine3D = New DevExpress.XtraBars.BarButtonItem
        Me.btnStepLine3D = New DevExpress.XtraBars.BarButtonItem
        Me.btnArea3D = New DevExpress.XtraBars.BarButtonItem
        Me.btnSpline3D = New DevExpress.XtraBars.BarButtonItem
        Me.BarMenuChartPalette = New DevExpress.XtraBars.BarSubItem
        Me.btnChartTransparency = New DevExpress.XtraBars.BarSubItem
        Me.tbChartTransparency = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
        Me.btnCopyChartToClipboard = New DevExpress.XtraBars.BarButtonItem
        Me.btnConfigureChart = New DevExpress.XtraBars.BarButtonItem
        Me.btnAddStickyNote = New DevExpress.XtraBars.BarButtonItem
        Me.btnAddToFavorites = New DevExpress.XtraBars.BarButtonItem
        Me.btnExcelLikeCustomizationForm = New DevExpress.XtraBars.BarButtonItem
        Me.cboRunModes = New DevExpress.XtraBars.BarEditItem
        Me.repRunModesEdit = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
        Me.repRunModes = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
        Me.AlternateImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.LoadingPanel = New DevExpress.XtraEditors.PanelControl
        Me.lblLoadingCaption = New DevExpress.XtraEditors.LabelControl
        Me.pnlReportTitle = New System.Windows.Forms.Panel
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl
        Me.lblHeader2 = New DevExpress.XtraEditors.LabelControl
        Me.lblHeader1 = New DevExpress.XtraEditors.LabelControl
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.SplitterControl2 = New DevExpress.XtraEditors.SplitterControl
        Me.BottomFullPanel.SuspendLayout()
        CType(Me.ViewTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ViewTabs.SuspendLayout()
        Me.ViewContextMenu.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdMenu.SuspendLayout()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repRunModesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repRunModes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlternateImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadingPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoadingPanel.SuspendLayout()
        Me.pnlReportTitle.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomFullPanel
        '
        Me.BottomFullPanel.Controls.Add(Me.ViewTabs)
        Me.BottomFullPanel.Controls.Add(Me.Panel2)
        Me.BottomFullPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomFullPanel.Location = New System.Drawing.Point(0, 602)
        Me.BottomFullPanel.Name = "BottomFullPanel"
        Me.BottomFullPanel.Size = New System.Drawing.Size(1121, 26)
        Me.BottomFullPanel.TabIndex = 0
        '
        'ViewTabs
        '
        Me.ViewTabs.AllowDrop = True
        Me.ViewTabs.ClosePageButtonShowMode = DevExpress.XtraTab.ClosePageButtonShowMode.InActiveTabPageHeader
        Me.ViewTabs.ContextMenuStrip = Me.ViewContextMenu
        Me.ViewTabs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ViewTabs.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.ViewTabs.Location = New System.Drawing.Point(0, 1)
        Me.ViewTabs.MultiLine = DevExpress.Utils.DefaultBoolean.False
        Me.ViewTabs.Name = "ViewTabs"
        Me.ViewTabs.SelectedTabPage = Me.tpDefault
        Me.ViewTabs.Size = New System.Drawing.Size(887, 25)
        Me.ViewTabs.TabIndex = 1
        Me.ViewTabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpDefault})
        '
        'ViewContextMenu
        '
        Me.ViewContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewView, Me.ToolStripMenuItem2, Me.mnuRenameView, Me.ToolStripMenuItem1, Me.mnuDeleteView})
        Me.ViewContextMenu.Name = "ViewContextMenu"
        Me.ViewContextMenu.Size = New System.Drawing.Size(118, 82)
        '
        'mnuNewView
        '
        Me.mnuNewView.Name = "mnuNewView"
        Me.mnuNewView.Size = New System.Drawing.Size(117, 22)
        Me.mnuNewView.Text = "New"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(114, 6)
        '
        'mnuRenameView
        '
        Me.mnuRenameView.Name = "mnuRenameView"
        Me.mnuRenameView.Size = New System.Drawing.Size(117, 22)
        Me.mnuRenameView.Text = "Rename"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(114, 6)
        '
        'mnuDeleteView
        '
        Me.mnuDeleteView.Name = "mnuDeleteView"
        Me.mnuDeleteView.Size = New System.Drawing.Size(117, 22)
        Me.mnuDeleteView.Text = "Delete"
        '
        'tpDefault
        '
        Me.tpDefault.Name = "tpDefault"
        Me.tpDefault.Size = New System.Drawing.Size(881, 0)
        Me.tpDefault.Text = "Default"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ProgressBar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(887, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(234, 26)
        Me.Panel2.TabIndex = 0
        '
        'ProgressBar
        '
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar.EditValue = 0
        Me.ProgressBar.Enabled = False
        Me.ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.ShowToolTips = False
        Me.ProgressBar.Size = New System.Drawing.Size(234, 26)
        Me.ProgressBar.TabIndex = 9
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.grdMenu
        Me.grd.Cursor = System.Windows.Forms.Cursors.Default
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.HeaderImages = Me.HeaderImages
        Me.grd.Location = New System.Drawing.Point(0, 102)
        Me.grd.Name = "grd"
        Me.grd.OptionsBehavior.CopyToClipboardWithFieldValues = True
        Me.grd.OptionsCustomization.AllowHideFields = DevExpress.XtraPivotGrid.AllowHideFieldsType.Always
        Me.grd.OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007
        Me.grd.OptionsCustomization.DeferredUpdates = True
        Me.grd.Size = New System.Drawing.Size(1121, 270)
        Me.grd.TabIndex = 1
        '
        'grdMenu
        '
        Me.grdMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridFormat, Me.RemoveFormattingToolStripMenuItem, Me.AggregationTypeToolStripMenuItem, Me.ToolStripMenuItem6, Me.CopyToClipboardToolStripMenuItem, Me.ToolStripMenuItem5, Me.mnuChangeColumnHeader, Me.HeaderAlignmentToolStripMenuItem, Me.ToolStripMenuItem3, Me.mnuSummaryVariation, Me.ToolStripMenuItem4, Me.mnuSetAsProgressBar, Me.mnuRemoveProgressBar, Me.KPIGraphicsToolStripMenuItem})
        Me.grdMenu.Name = "grdMenu"
        Me.grdMenu.Size = New System.Drawing.Size(247, 248)
        '
        'mnuGridFormat
        '
        Me.mnuGridFormat.Name = "mnuGridFormat"
        Me.mnuGridFormat.Size = New System.Drawing.Size(246, 22)
        Me.mnuGridFormat.Text = "Format"
        '
        'RemoveFormattingToolStripMenuItem
        '
        Me.RemoveFormattingToolStripMenuItem.Name = "RemoveFormattingToolStripMenuItem"
        Me.RemoveFormattingToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.RemoveFormattingToolStripMenuItem.Text = "Remove Formatting"
        '
        'AggregationTypeToolStripMenuItem
        '
        Me.AggregationTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAggrTypeSUM, Me.mnuAggrTypeAVG, Me.mnuAggrTypeMIN, Me.mnuAggrTypeMAX, Me.mnuAggrTypeCount, Me.mnuAggrTypeStdDev, Me.mnuAggrTypeStdDevP, Me.mnuAggrTypeVar, Me.mnuAggrTypeVarP})
        Me.AggregationTypeToolStripMenuItem.Name = "AggregationTypeToolStripMenuItem"
        Me.AggregationTypeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.AggregationTypeToolStripMenuItem.Text = "Summary Aggregration Type"
        '
        'mnuAggrTypeSUM
        '
        Me.mnuAggrTypeSUM.Name = "mnuAggrTypeSUM"
        Me.mnuAggrTypeSUM.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeSUM.Text = "SUM"
        '
        'mnuAggrTypeAVG
        '
        Me.mnuAggrTypeAVG.Name = "mnuAggrTypeAVG"
        Me.mnuAggrTypeAVG.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeAVG.Text = "AVG"
        '
        'mnuAggrTypeMIN
        '
        Me.mnuAggrTypeMIN.Name = "mnuAggrTypeMIN"
        Me.mnuAggrTypeMIN.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeMIN.Text = "MIN"
        '
        'mnuAggrTypeMAX
        '
        Me.mnuAggrTypeMAX.Name = "mnuAggrTypeMAX"
        Me.mnuAggrTypeMAX.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeMAX.Text = "MAX"
        '
        'mnuAggrTypeCount
        '
        Me.mnuAggrTypeCount.Name = "mnuAggrTypeCount"
        Me.mnuAggrTypeCount.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeCount.Text = "COUNT"
        '
        'mnuAggrTypeStdDev
        '
        Me.mnuAggrTypeStdDev.Name = "mnuAggrTypeStdDev"
        Me.mnuAggrTypeStdDev.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeStdDev.Text = "StdDev"
        '
        'mnuAggrTypeStdDevP
        '
        Me.mnuAggrTypeStdDevP.Name = "mnuAggrTypeStdDevP"
        Me.mnuAggrTypeStdDevP.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeStdDevP.Text = "StdDevP"
        '
        'mnuAggrTypeVar
        '
        Me.mnuAggrTypeVar.Name = "mnuAggrTypeVar"
        Me.mnuAggrTypeVar.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeVar.Text = "Var"
        '
        'mnuAggrTypeVarP
        '
        Me.mnuAggrTypeVarP.Name = "mnuAggrTypeVarP"
        Me.mnuAggrTypeVarP.Size = New System.Drawing.Size(118, 22)
        Me.mnuAggrTypeVarP.Text = "VarP"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(243, 6)
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to Clipboard"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(243, 6)
        '
        'mnuChangeColumnHeader
        '
        Me.mnuChangeColumnHeader.Name = "mnuChangeColumnHeader"
        Me.mnuChangeColumnHeader.Size = New System.Drawing.Size(246, 22)
        Me.mnuChangeColumnHeader.Text = "Edit Column Header"
        '
        'HeaderAlignmentToolStripMenuItem
        '
        Me.HeaderAlignmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnHeaderLeftAligned, Me.btnHeaderCenterAligned, Me.btnHeaderRightAligned, Me.ToolStripMenuItem7, Me.LeftAllColumnsToolStripMenuItem, Me.CenterAllColumnsToolStripMenuItem, Me.RightAllColumnsToolStripMenuItem})
        Me.HeaderAlignmentToolStripMenuItem.Name = "HeaderAlignmentToolStripMenuItem"
        Me.HeaderAlignmentToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.HeaderAlignmentToolStripMenuItem.Text = "Align Column Header(s)"
        '
        'btnHeaderLeftAligned
        '
        Me.btnHeaderLeftAligned.Name = "btnHeaderLeftAligned"
        Me.btnHeaderLeftAligned.Size = New System.Drawing.Size(185, 22)
        Me.btnHeaderLeftAligned.Text = "Left"
        '
        'btnHeaderCenterAligned
        '
        Me.btnHeaderCenterAligned.Name = "btnHeaderCenterAligned"
        Me.btnHeaderCenterAligned.Size = New System.Drawing.Size(185, 22)
        Me.btnHeaderCenterAligned.Text = "Center"
        '
        'btnHeaderRightAligned
        '
        Me.btnHeaderRightAligned.Name = "btnHeaderRightAligned"
        Me.btnHeaderRightAligned.Size = New System.Drawing.Size(185, 22)
        Me.btnHeaderRightAligned.Text = "Right"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(182, 6)
        '
        'LeftAllColumnsToolStripMenuItem
        '
        Me.LeftAllColumnsToolStripMenuItem.Name = "LeftAllColumnsToolStripMenuItem"
        Me.LeftAllColumnsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.LeftAllColumnsToolStripMenuItem.Text = "Left - All Columns"
        '
        'CenterAllColumnsToolStripMenuItem
        '
        Me.CenterAllColumnsToolStripMenuItem.Name = "CenterAllColumnsToolStripMenuItem"
        Me.CenterAllColumnsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CenterAllColumnsToolStripMenuItem.Text = "Center - All Columns"
        '
        'RightAllColumnsToolStripMenuItem
        '
        Me.RightAllColumnsToolStripMenuItem.Name = "RightAllColumnsToolStripMenuItem"
        Me.RightAllColumnsToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RightAllColumnsToolStripMenuItem.Text = "Right - All Columns"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(243, 6)
        '
        'mnuSummaryVariation
        '
        Me.mnuSummaryVariation.Name = "mnuSummaryVariation"
        Me.mnuSummaryVariation.Size = New System.Drawing.Size(246, 22)
        Me.mnuSummaryVariation.Text = "Add Summary Variation Column"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(243, 6)
        '
        'mnuSetAsProgressBar
        '
        Me.mnuSetAsProgressBar.Name = "mnuSetAsProgressBar"
        Me.mnuSetAsProgressBar.Size = New System.Drawing.Size(246, 22)
        Me.mnuSetAsProgressBar.Text = "Display As Progress Bar"
        '
        'mnuRemoveProgressBar
        '
        Me.mnuRemoveProgressBar.Name = "mnuRemoveProgressBar"
        Me.mnuRemoveProgressBar.Size = New System.Drawing.Size(246, 22)
        Me.mnuRemoveProgressBar.Text = "Remove Progress Bar"
        '
        'KPIGraphicsToolStripMenuItem
        '
        Me.KPIGraphicsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKPINone, Me.mnuKPICylinders, Me.mnuKPIFaces, Me.mnuKPIGauges, Me.mnuKPIRoadSigns, Me.mnuKPIShapes, Me.mnuKPIStandardArrows, Me.mnuKPIStatusArrows, Me.mnuKPIThermometer, Me.mnuKPITrafficLights, Me.mnuKPIVarianceArrow, Me.mnuKPIReversedCylinders, Me.mnuKPIReversedGauges, Me.mnuKPIReversedThermometers, Me.mnuKPIReversedStatusArrows})
        Me.KPIGraphicsToolStripMenuItem.Name = "KPIGraphicsToolStripMenuItem"
        Me.KPIGraphicsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.KPIGraphicsToolStripMenuItem.Text = "KPI Graphics"
        '
        'mnuKPINone
        '
        Me.mnuKPINone.Name = "mnuKPINone"
        Me.mnuKPINone.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPINone.Text = "None (turn off)"
        '
        'mnuKPICylinders
        '
        Me.mnuKPICylinders.Name = "mnuKPICylinders"
        Me.mnuKPICylinders.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPICylinders.Text = "Cylinders"
        '
        'mnuKPIFaces
        '
        Me.mnuKPIFaces.Name = "mnuKPIFaces"
        Me.mnuKPIFaces.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIFaces.Text = "Faces"
        '
        'mnuKPIGauges
        '
        Me.mnuKPIGauges.Name = "mnuKPIGauges"
        Me.mnuKPIGauges.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIGauges.Text = "Gauges"
        '
        'mnuKPIRoadSigns
        '
        Me.mnuKPIRoadSigns.Name = "mnuKPIRoadSigns"
        Me.mnuKPIRoadSigns.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIRoadSigns.Text = "Road Signs"
        '
        'mnuKPIShapes
        '
        Me.mnuKPIShapes.Name = "mnuKPIShapes"
        Me.mnuKPIShapes.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIShapes.Text = "Shapes"
        '
        'mnuKPIStandardArrows
        '
        Me.mnuKPIStandardArrows.Name = "mnuKPIStandardArrows"
        Me.mnuKPIStandardArrows.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIStandardArrows.Text = "Standard Arrows"
        '
        'mnuKPIStatusArrows
        '
        Me.mnuKPIStatusArrows.Name = "mnuKPIStatusArrows"
        Me.mnuKPIStatusArrows.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIStatusArrows.Text = "Status Arrows"
        '
        'mnuKPIThermometer
        '
        Me.mnuKPIThermometer.Name = "mnuKPIThermometer"
        Me.mnuKPIThermometer.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIThermometer.Text = "Thermometer"
        '
        'mnuKPITrafficLights
        '
        Me.mnuKPITrafficLights.Name = "mnuKPITrafficLights"
        Me.mnuKPITrafficLights.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPITrafficLights.Text = "Traffic Lights"
        '
        'mnuKPIVarianceArrow
        '
        Me.mnuKPIVarianceArrow.Name = "mnuKPIVarianceArrow"
        Me.mnuKPIVarianceArrow.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIVarianceArrow.Text = "Variance Arrows"
        '
        'mnuKPIReversedCylinders
        '
        Me.mnuKPIReversedCylinders.Name = "mnuKPIReversedCylinders"
        Me.mnuKPIReversedCylinders.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIReversedCylinders.Text = "Reversed Cylinders"
        '
        'mnuKPIReversedGauges
        '
        Me.mnuKPIReversedGauges.Name = "mnuKPIReversedGauges"
        Me.mnuKPIReversedGauges.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIReversedGauges.Text = "Reversed Gauges"
        '
        'mnuKPIReversedThermometers
        '
        Me.mnuKPIReversedThermometers.Name = "mnuKPIReversedThermometers"
        Me.mnuKPIReversedThermometers.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIReversedThermometers.Text = "Reversed Thermometers"
        '
        'mnuKPIReversedStatusArrows
        '
        Me.mnuKPIReversedStatusArrows.Name = "mnuKPIReversedStatusArrows"
        Me.mnuKPIReversedStatusArrows.Size = New System.Drawing.Size(202, 22)
        Me.mnuKPIReversedStatusArrows.Text = "Reversed Status Arrows"
        '
        'HeaderImages
        '
        Me.HeaderImages.ImageStream = CType(resources.GetObject("HeaderImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HeaderImages.TransparentColor = System.Drawing.Color.Transparent
        Me.HeaderImages.Images.SetKeyName(0, "TransparentImage16.gif")
        Me.HeaderImages.Images.SetKeyName(1, "filter_data_16.gif")
        '
        'Chart
        '
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Chart.Location = New System.Drawing.Point(0, 377)
        Me.Chart.Name = "Chart"
        Me.Chart.PaletteName = "Chameleon"
        Me.Chart.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        SideBySideBarSeriesLabel1.LineVisible = True
        Me.Chart.SeriesTemplate.Label = SideBySideBarSeriesLabel1
        Me.Chart.Size = New System.Drawing.Size(1121, 225)
        Me.Chart.TabIndex = 2
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 372)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(1121, 5)
        Me.SplitterControl1.TabIndex = 3
        Me.SplitterControl1.TabStop = False
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCollection1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.lblStatus, Me.bbFormat, Me.bbExceptionHighlighting, Me.btnTotalsFormatting, Me.btnShowColumnGrandTotals, Me.btnShowColumnTotals, Me.btnShowRowGrandTotals, Me.btnShowRowTotals, Me.btnShowColumnHeaders, Me.btnShowDataHeaders, Me.btnShowFilterHeaders, Me.btnShowHorizontalLines, Me.btnShowVerticalLines, Me.btnShowRowHeaders, Me.btnShowGrandTotalsForSingleValues, Me.btnShowCustomTotalsForSingleValues, Me.btnShowTotalsForSingleValues, Me.btnExport, Me.bbExportToExcel, Me.btnExportToText, Me.btnExportToPDF, Me.btnExportToHTML, Me.btnExportToXML, Me.btnChartTypes, Me.btnBar, Me.btnStackedBar, Me.btnFullStackedBar, Me.btnPie, Me.btnDoughnut, Me.btnPoint, Me.btnLine, Me.btnStepLine, Me.btnSpline, Me.btnArea, Me.btnSplineArea, Me.btnPie3D, Me.btnDoughnut3D, Me.btnLine3D, Me.btnStepLine3D, Me.btnArea3D, Me.btnSpline3D, Me.BarMenuChartPalette, Me.btnCopyChartToClipboard, Me.btnConfigureChart, Me.btnFunctions, Me.BarSubItem1, Me.btnShowTotalsFar, Me.btnShowTotalsNear, Me.BarSubItem2, Me.btnDataItemsInColumnArea, Me.btnDataItemsInRowArea, Me.btnChartTransparency, Me.tbChartTransparency, Me.btnShowAllHeaders, Me.btnHideAllHeaders, Me.btnAppearanceProperties, Me.btnCellAppearance, Me.btnSelectedCellAppearance, Me.btnTotalCellAppearance, Me.btnGrandTotalCellAppearance, Me.btnAddStickyNote, Me.btnWorkbookProperties, Me.BarButtonItem1, Me.btnBestFitColumns, Me.btnDollars, Me.btnCommas, Me.btnAddDecimals, Me.btnSubtractDecimals, Me.btnAlert, Me.btnAddToFavorites, Me.btnExcelLikeCustomizationForm, Me.btnRemoveFilters, Me.cboRunModes, Me.lblSummation, Me.btnUseCompactHierarchy, Me.btnBar3D, Me.btnCustomGrouping, Me.btnFilterLists, Me.btnShowEditor})
        Me.BarManager1.MaxItemId = 111
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTrackBar1, Me.RepositoryItemTrackBar2, Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemCheckEdit1, Me.RepositoryItemLookUpEdit1, Me.repRunModes, Me.repRunModesEdit})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.lblSummation)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'lblStatus
        '
        Me.lblStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Appearance.Options.UseFont = True
        Me.lblStatus.Caption = "lblStatus"
        Me.lblStatus.Id = 0
        Me.lblStatus.LeftIndent = 5
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'lblSummation
        '
        Me.lblSummation.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.lblSummation.Appearance.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.lblSummation.Appearance.Options.UseFont = True
        Me.lblSummation.Caption = "lblSummation Text"
        Me.lblSummation.Id = 104
        Me.lblSummation.Name = "lblSummation"
        Me.lblSummation.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar1
        '
        Me.Bar1.BarName = "WorkbookBar"
        Me.Bar1.CanDockStyle = CType((((DevExpress.XtraBars.BarCanDockStyle.Left Or DevExpress.XtraBars.BarCanDockStyle.Top) _
                    Or DevExpress.XtraBars.BarCanDockStyle.Right) _
                    Or DevExpress.XtraBars.BarCanDockStyle.Bottom), DevExpress.XtraBars.BarCanDockStyle)
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.FloatLocation = New System.Drawing.Point(188, 251)
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnWorkbookProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAlert), New DevExpress.XtraBars.LinkPersistInfo(Me.bbFormat, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowEditor), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRemoveFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFilterLists), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCustomGrouping), New DevExpress.XtraBars.LinkPersistInfo(Me.bbExceptionHighlighting), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTotalsFormatting), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFunctions), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDollars, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCommas), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddDecimals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubtractDecimals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBestFitColumns), New DevExpress.XtraBars.LinkPersistInfo(Me.btnChartTypes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuChartPalette), New DevExpress.XtraBars.LinkPersistInfo(Me.btnChartTransparency), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCopyChartToClipboard), New DevExpress.XtraBars.LinkPersistInfo(Me.btnConfigureChart, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddStickyNote), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddToFavorites), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExcelLikeCustomizationForm), New DevExpress.XtraBars.LinkPersistInfo(Me.cboRunModes, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Workbook Menu"
        '
        'btnWorkbookProperties
        '
        Me.btnWorkbookProperties.Caption = "Workbook Properties"
        Me.btnWorkbookProperties.Id = 83
        Me.btnWorkbookProperties.ImageIndex = 11
        Me.btnWorkbookProperties.Name = "btnWorkbookProperties"
        Me.btnWorkbookProperties.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem1.Text = "Workbook Properties"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "View or Modify the general properties of this workbook."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.btnWorkbookProperties.SuperTip = SuperToolTip1
        '
        'btnAlert
        '
        Me.btnAlert.Caption = "Alerts"
        Me.btnAlert.Id = 93
        Me.btnAlert.ImageIndex = 20
        Me.btnAlert.LargeImageIndex = 20
        Me.btnAlert.Name = "btnAlert"
        ToolTipTitleItem2.Text = "Alert"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Configure this workbook to be an Alert, and have it Alert you to issues with you" & _
            "r data. "
        ToolTipTitleItem3.LeftIndent = 6
        ToolTipTitleItem3.Text = "Help"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem8)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        Me.btnAlert.SuperTip = SuperToolTip2
        '
        'bbFormat
        '
        Me.bbFormat.Caption = "Format"
        Me.bbFormat.Id = 1
        Me.bbFormat.ImageIndex = 0
        Me.bbFormat.LargeImageIndex = 0
        Me.bbFormat.Name = "bbFormat"
        Me.bbFormat.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        ToolTipTitleItem4.Text = "Format Cell"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Apply formatting to the selected data element"
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        SuperToolTip3.Items.Add(ToolTipItem9)
        Me.bbFormat.SuperTip = SuperToolTip3
        '
        'btnShowEditor
        '
        Me.btnShowEditor.Caption = "Editor"
        Me.btnShowEditor.Id = 110
        Me.btnShowEditor.ImageIndex = 26
        Me.btnShowEditor.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.btnShowEditor.Name = "btnShowEditor"
        ToolTipTitleItem5.Text = "Show Editor  [F9]"
        ToolTipItem10.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem10.Appearance.Options.UseImage = True
        ToolTipItem10.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Show the editor associated with this Workbook which will allow you to view and/or" & _
            " modify additional data elements that are relevant to this report."
        SuperToolTip4.Items.Add(ToolTipTitleItem5)
        SuperToolTip4.Items.Add(ToolTipItem10)
        Me.btnShowEditor.SuperTip = SuperToolTip4
        '
        'btnRemoveFilters
        '
        Me.btnRemoveFilters.Id = 96
        Me.btnRemoveFilters.ImageIndex = 23
        Me.btnRemoveFilters.Name = "btnRemoveFilters"
        ToolTipTitleItem6.Text = "Clear All Filters"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Clears all of the filters set for this report"
        SuperToolTip5.Items.Add(ToolTipTitleItem6)
        SuperToolTip5.Items.Add(ToolTipItem11)
        Me.btnRemoveFilters.SuperTip = SuperToolTip5
        '
        'btnFilterLists
        '
        Me.btnFilterLists.Id = 109
        Me.btnFilterLists.ImageIndex = 25
        Me.btnFilterLists.Name = "btnFilterLists"
        Me.btnFilterLists.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnCustomGrouping
        '
        Me.btnCustomGrouping.Id = 108
        Me.btnCustomGrouping.ImageIndex = 24
        Me.btnCustomGrouping.Name = "btnCustomGrouping"
        Me.btnCustomGrouping.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbExceptionHighlighting
        '
        Me.bbExceptionHighlighting.Caption = "Exception Highlighting"
        Me.bbExceptionHighlighting.Id = 2
        Me.bbExceptionHighlighting.ImageIndex = 1
        Me.bbExceptionHighlighting.LargeImageIndex = 0
        Me.bbExceptionHighlighting.Name = "bbExceptionHighlighting"
        ToolTipTitleItem7.Text = "Exception Highlighting"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Allows you to perform Conditional Formatting on data in your report.  For instanc" & _
            "e; If margin is less then 20%, highlight the field in Red."
        SuperToolTip6.Items.Add(ToolTipTitleItem7)
        SuperToolTip6.Items.Add(ToolTipItem12)
        Me.bbExceptionHighlighting.SuperTip = SuperToolTip6
        '
        'btnTotalsFormatting
        '
        Me.btnTotalsFormatting.Caption = "Format Totals"
        Me.btnTotalsFormatting.Id = 11
        Me.btnTotalsFormatting.ImageIndex = 2
        Me.btnTotalsFormatting.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAppearanceProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnGrandTotals, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowRowGrandTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowRowTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUseCompactHierarchy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowGrandTotalsForSingleValues, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowTotalsForSingleValues), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowCustomTotalsForSingleValues), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowAllHeaders, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnHideAllHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowRowHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowDataHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowFilterHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowHorizontalLines, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowVerticalLines)})
        Me.btnTotalsFormatting.Name = "btnTotalsFormatting"
        Me.btnTotalsFormatting.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem8.Text = "General Report Formatting" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Click this option to enable and disable reporting options to finely tune your rep" & _
            "ort"
        ToolTipTitleItem9.LeftIndent = 6
        ToolTipTitleItem9.Text = "Help"
        SuperToolTip7.Items.Add(ToolTipTitleItem8)
        SuperToolTip7.Items.Add(ToolTipItem13)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip7.Items.Add(ToolTipTitleItem9)
        Me.btnTotalsFormatting.SuperTip = SuperToolTip7
        '
        'btnAppearanceProperties
        '
        Me.btnAppearanceProperties.Caption = "Overall Grid Appearance"
        Me.btnAppearanceProperties.Id = 77
        Me.btnAppearanceProperties.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnCellAppearance), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSelectedCellAppearance), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTotalCellAppearance), New DevExpress.XtraBars.LinkPersistInfo(Me.btnGrandTotalCellAppearance)})
        Me.btnAppearanceProperties.Name = "btnAppearanceProperties"
        '
        'btnCellAppearance
        '
        Me.btnCellAppearance.Caption = "Cell"
        Me.btnCellAppearance.Id = 78
        Me.btnCellAppearance.Name = "btnCellAppearance"
        '
        'btnSelectedCellAppearance
        '
        Me.btnSelectedCellAppearance.Caption = "Selected Cell"
        Me.btnSelectedCellAppearance.Id = 79
        Me.btnSelectedCellAppearance.Name = "btnSelectedCellAppearance"
        '
        'btnTotalCellAppearance
        '
        Me.btnTotalCellAppearance.Caption = "Total Cell"
        Me.btnTotalCellAppearance.Id = 80
        Me.btnTotalCellAppearance.Name = "btnTotalCellAppearance"
        '
        'btnGrandTotalCellAppearance
        '
        Me.btnGrandTotalCellAppearance.Caption = "Grand Total Cell"
        Me.btnGrandTotalCellAppearance.Id = 81
        Me.btnGrandTotalCellAppearance.Name = "btnGrandTotalCellAppearance"
        '
        'btnShowColumnGrandTotals
        '
        Me.btnShowColumnGrandTotals.Caption = "Show Row Grand Totals"
        Me.btnShowColumnGrandTotals.Checked = True
        Me.btnShowColumnGrandTotals.Id = 12
        Me.btnShowColumnGrandTotals.Name = "btnShowColumnGrandTotals"
        '
        'btnShowColumnTotals
        '
        Me.btnShowColumnTotals.Caption = "Show Row Totals"
        Me.btnShowColumnTotals.Checked = True
        Me.btnShowColumnTotals.Id = 13
        Me.btnShowColumnTotals.Name = "btnShowColumnTotals"
        '
        'btnShowRowGrandTotals
        '
        Me.btnShowRowGrandTotals.Caption = "Show Column Grand Totals"
        Me.btnShowRowGrandTotals.Checked = True
        Me.btnShowRowGrandTotals.Id = 14
        Me.btnShowRowGrandTotals.Name = "btnShowRowGrandTotals"
        '
        'btnShowRowTotals
        '
        Me.btnShowRowTotals.Caption = "Show Column Totals"
        Me.btnShowRowTotals.Checked = True
        Me.btnShowRowTotals.Id = 15
        Me.btnShowRowTotals.Name = "btnShowRowTotals"
        '
        'btnUseCompactHierarchy
        '
        Me.btnUseCompactHierarchy.Caption = "Use Compact Hierarchies"
        Me.btnUseCompactHierarchy.Id = 105
        Me.btnUseCompactHierarchy.Name = "btnUseCompactHierarchy"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Totals Location"
        Me.BarSubItem1.Id = 63
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowTotalsFar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowTotalsNear)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'btnShowTotalsFar
        '
        Me.btnShowTotalsFar.Caption = "Far"
        Me.btnShowTotalsFar.Checked = True
        Me.btnShowTotalsFar.Id = 66
        Me.btnShowTotalsFar.Name = "btnShowTotalsFar"
        '
        'btnShowTotalsNear
        '
        Me.btnShowTotalsNear.Caption = "Near"
        Me.btnShowTotalsNear.Id = 67
        Me.btnShowTotalsNear.Name = "btnShowTotalsNear"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Data Items Location"
        Me.BarSubItem2.Id = 68
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnDataItemsInColumnArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDataItemsInRowArea)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'btnDataItemsInColumnArea
        '
        Me.btnDataItemsInColumnArea.Caption = "Column Area"
        Me.btnDataItemsInColumnArea.Checked = True
        Me.btnDataItemsInColumnArea.Id = 69
        Me.btnDataItemsInColumnArea.Name = "btnDataItemsInColumnArea"
        '
        'btnDataItemsInRowArea
        '
        Me.btnDataItemsInRowArea.Caption = "Row Area"
        Me.btnDataItemsInRowArea.Id = 70
        Me.btnDataItemsInRowArea.Name = "btnDataItemsInRowArea"
        '
        'btnShowGrandTotalsForSingleValues
        '
        Me.btnShowGrandTotalsForSingleValues.Caption = "Show Grand Totals for Single Values"
        Me.btnShowGrandTotalsForSingleValues.Id = 27
        Me.btnShowGrandTotalsForSingleValues.Name = "btnShowGrandTotalsForSingleValues"
        '
        'btnShowTotalsForSingleValues
        '
        Me.btnShowTotalsForSingleValues.Caption = "Show Sub-Totals for Single Values"
        Me.btnShowTotalsForSingleValues.Id = 29
        Me.btnShowTotalsForSingleValues.Name = "btnShowTotalsForSingleValues"
        '
        'btnShowCustomTotalsForSingleValues
        '
        Me.btnShowCustomTotalsForSingleValues.Caption = "Show Custom Totals for Single Values"
        Me.btnShowCustomTotalsForSingleValues.Id = 28
        Me.btnShowCustomTotalsForSingleValues.Name = "btnShowCustomTotalsForSingleValues"
        '
        'btnShowAllHeaders
        '
        Me.btnShowAllHeaders.Caption = "Show All Headers"
        Me.btnShowAllHeaders.Id = 74
        Me.btnShowAllHeaders.Name = "btnShowAllHeaders"
        '
        'btnHideAllHeaders
        '
        Me.btnHideAllHeaders.Caption = "Hide All Headers"
        Me.btnHideAllHeaders.Id = 75
        Me.btnHideAllHeaders.Name = "btnHideAllHeaders"
        '
        'btnShowColumnHeaders
        '
        Me.btnShowColumnHeaders.Caption = "Show Column Headers"
        Me.btnShowColumnHeaders.Checked = True
        Me.btnShowColumnHeaders.Id = 20
        Me.btnShowColumnHeaders.Name = "btnShowColumnHeaders"
        '
        'btnShowRowHeaders
        '
        Me.btnShowRowHeaders.Caption = "Show Row Headers"
        Me.btnShowRowHeaders.Checked = True
        Me.btnShowRowHeaders.Id = 25
        Me.btnShowRowHeaders.Name = "btnShowRowHeaders"
        '
        'btnShowDataHeaders
        '
        Me.btnShowDataHeaders.Caption = "Show Data Headers"
        Me.btnShowDataHeaders.Checked = True
        Me.btnShowDataHeaders.Id = 21
        Me.btnShowDataHeaders.Name = "btnShowDataHeaders"
        '
        'btnShowFilterHeaders
        '
        Me.btnShowFilterHeaders.Caption = "Show Filter Headers"
        Me.btnShowFilterHeaders.Checked = True
        Me.btnShowFilterHeaders.Id = 22
        Me.btnShowFilterHeaders.Name = "btnShowFilterHeaders"
        '
        'btnShowHorizontalLines
        '
        Me.btnShowHorizontalLines.Caption = "Show Horizontal Lines"
        Me.btnShowHorizontalLines.Checked = True
        Me.btnShowHorizontalLines.Id = 23
        Me.btnShowHorizontalLines.Name = "btnShowHorizontalLines"
        '
        'btnShowVerticalLines
        '
        Me.btnShowVerticalLines.Caption = "Show Vertical Lines"
        Me.btnShowVerticalLines.Checked = True
        Me.btnShowVerticalLines.Id = 24
        Me.btnShowVerticalLines.Name = "btnShowVerticalLines"
        '
        'btnFunctions
        '
        Me.btnFunctions.Caption = "Functions"
        Me.btnFunctions.Id = 62
        Me.btnFunctions.ImageIndex = 3
        Me.btnFunctions.Name = "btnFunctions"
        ToolTipTitleItem10.Text = "Calculated Fields"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Manage the user-defined calculated fields for this report." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "User-def" & _
            "ined calculated fields are fields that you define based on a formula"
        SuperToolTip35.Items.Add(ToolTipTitleItem10)
        SuperToolTip35.Items.Add(ToolTipItem22)
        Me.btnFunctions.SuperTip = SuperToolTip35
        '
        'btnExport
        '
        Me.btnExport.Caption = "Export"
        Me.btnExport.Id = 30
        Me.btnExport.ImageIndex = 4
        Me.btnExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbExportToExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToText), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToHTML), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToXML)})
        Me.btnExport.Name = "btnExport"
        Me.btnExport.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem14.Text = "Export Report Data"
        SuperToolTip36.Items.Add(ToolTipItem14)
        Me.btnExport.SuperTip = SuperToolTip36
        '
        'bbExportToExcel
        '
        Me.bbExportToExcel.Caption = "Excel"
        Me.bbExportToExcel.Id = 31
        Me.bbExportToExcel.Name = "bbExportToExcel"
        '
        'btnExportToText
        '
        Me.btnExportToText.Caption = "Text"
        Me.btnExportToText.Id = 32
        Me.btnExportToText.Name = "btnExportToText"
        '
        'btnExportToPDF
        '
        Me.btnExportToPDF.Caption = "PDF"
        Me.btnExportToPDF.Id = 33
        Me.btnExportToPDF.Name = "btnExportToPDF"
        '
        'btnExportToHTML
        '
        Me.btnExportToHTML.Caption = "HTML"
        Me.btnExportToHTML.Id = 34
        Me.btnExportToHTML.Name = "btnExportToHTML"
        '
        'btnExportToXML
        '
        Me.btnExportToXML.Caption = "XML"
        Me.btnExportToXML.Id = 35
        Me.btnExportToXML.Name = "btnExportToXML"
        '
        'btnDollars
        '
        Me.btnDollars.Caption = "Dollars"
        Me.btnDollars.Id = 89
        Me.btnDollars.ImageIndex = 18
        Me.btnDollars.Name = "btnDollars"
        ToolTipItem15.Text = "Format with $ sign  [D-key]"
        SuperToolTip37.Items.Add(ToolTipItem15)
        Me.btnDollars.SuperTip = SuperToolTip37
        '
        'btnCommas
        '
        Me.btnCommas.Caption = "Commas"
        Me.btnCommas.Id = 90
        Me.btnCommas.ImageIndex = 19
        Me.btnCommas.Name = "btnCommas"
        ToolTipItem16.Text = "Format with comma's  [C-key]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip38.Items.Add(ToolTipItem16)
        Me.btnCommas.SuperTip = SuperToolTip38
        '
        'btnAddDecimals
        '
        Me.btnAddDecimals.Caption = "Add Decimals"
        Me.btnAddDecimals.Id = 91
        Me.btnAddDecimals.ImageIndex = 17
        Me.btnAddDecimals.Name = "btnAddDecimals"
        ToolTipItem17.Text = "Increase decimals"
        SuperToolTip39.Items.Add(ToolTipItem17)
        Me.btnAddDecimals.SuperTip = SuperToolTip39
        '
        'btnSubtractDecimals
        '
        Me.btnSubtractDecimals.Caption = "Subtract Decimals"
        Me.btnSubtractDecimals.Id = 92
        Me.btnSubtractDecimals.ImageIndex = 16
        Me.btnSubtractDecimals.Name = "btnSubtractDecimals"
        ToolTipItem18.Text = "Decrease decimals" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip40.Items.Add(ToolTipItem18)
        Me.btnSubtractDecimals.SuperTip = SuperToolTip40
        '
        'btnBestFitColumns
        '
        Me.btnBestFitColumns.Caption = "Best Fit Columns"
        Me.btnBestFitColumns.Id = 87
        Me.btnBestFitColumns.ImageIndex = 12
        Me.btnBestFitColumns.LargeImageIndex = 12
        Me.btnBestFitColumns.Name = "btnBestFitColumns"
        ToolTipItem19.Text = "Best fit all columns"
        SuperToolTip41.Items.Add(ToolTipItem19)
        Me.btnBestFitColumns.SuperTip = SuperToolTip41
        '
        'btnChartTypes
        '
        Me.btnChartTypes.Caption = "Chart Types"
        Me.btnChartTypes.Id = 40
        Me.btnChartTypes.ImageIndex = 5
        Me.btnChartTypes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStackedBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFullStackedBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPie), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDoughnut), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStepLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpline), New DevExpress.XtraBars.LinkPersistInfo(Me.btnArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSplineArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPie3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDoughnut3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBar3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStepLine3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnArea3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpline3D)})
        Me.btnChartTypes.Name = "btnChartTypes"
        Me.btnChartTypes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem20.Text = "Select Chart Type"
        SuperToolTip42.Items.Add(ToolTipItem20)
        Me.btnChartTypes.SuperTip = SuperToolTip42
        '
        'btnBar
        '
        Me.btnBar.Caption = "Bar"
        Me.btnBar.Id = 41
        Me.btnBar.Name = "btnBar"
        '
        'btnStackedBar
        '
        Me.btnStackedBar.Caption = "Stacked Bar"
        Me.btnStackedBar.Id = 42
        Me.btnStackedBar.Name = "btnStackedBar"
        '
        'btnFullStackedBar
        '
        Me.btnFullStackedBar.Caption = "Full Stacked Bar"
        Me.btnFullStackedBar.Id = 43
        Me.btnFullStackedBar.Name = "btnFullStackedBar"
        '
        'btnPie
        '
        Me.btnPie.Caption = "Pie"
        Me.btnPie.Id = 44
        Me.btnPie.Name = "btnPie"
        '
        'btnDoughnut
        '
        Me.btnDoughnut.Caption = "Doughnut"
        Me.btnDoughnut.Id = 45
        Me.btnDoughnut.Name = "btnDoughnut"
        '
        'btnPoint
        '
        Me.btnPoint.Caption = "Point"
        Me.btnPoint.Id = 46
        Me.btnPoint.Name = "btnPoint"
        '
        'btnLine
        '
        Me.btnLine.Caption = "Line"
        Me.btnLine.Id = 47
        Me.btnLine.Name = "btnLine"
        '
        'btnStepLine
        '
        Me.btnStepLine.Caption = "Step Line"
        Me.btnStepLine.Id = 48
        Me.btnStepLine.Name = "btnStepLine"
        '
        'btnSpline
        '
        Me.btnSpline.Caption = "Spline"
        Me.btnSpline.Id = 49
        Me.btnSpline.Name = "btnSpline"
        '
        'btnArea
        '
        Me.btnArea.Caption = "Area"
        Me.btnArea.Id = 50
        Me.btnArea.Name = "btnArea"
        '
        'btnSplineArea
        '
        Me.btnSplineArea.Caption = "Spline Area"
        Me.btnSplineArea.Id = 51
        Me.btnSplineArea.Name = "btnSplineArea"
        '
        'btnPie3D
        '
        Me.btnPie3D.Caption = "Pie 3D"
        Me.btnPie3D.Id = 52
        Me.btnPie3D.Name = "btnPie3D"
        '
        'btnDoughnut3D
        '
        Me.btnDoughnut3D.Caption = "Doughnut 3D"
        Me.btnDoughnut3D.Id = 53
        Me.btnDoughnut3D.Name = "btnDoughnut3D"
        '
        'btnBar3D
        '
        Me.btnBar3D.Caption = "Bar 3D"
        Me.btnBar3D.Id = 106
        Me.btnBar3D.Name = "btnBar3D"
        '
        'btnLine3D
        '
        Me.btnLine3D.Caption = "Line 3D"
        Me.btnLine3D.Id = 54
        Me.btnLine3D.Name = "btnLine3D"
        '
        'btnStepLine3D
        '
        Me.btnStepLine3D.Caption = "Step Line 3D"
        Me.btnStepLine3D.Id = 55
        Me.btnStepLine3D.Name = "btnStepLine3D"
        '
        'btnArea3D
        '
        Me.btnArea3D.Caption = "Area 3D"
        Me.btnArea3D.Id = 56
        Me.btnArea3D.Name = "btnArea3D"
        '
        'btnSpline3D
        '
        Me.btnSpline3D.Caption = "Spline 3D"
        Me.btnSpline3D.Id = 57
        Me.btnSpline3D.Name = "btnSpline3D"
        '
        'BarMenuChartPalette
        '
        Me.BarMenuChartPalette.Caption = "Chart Palette"
        Me.BarMenuChartPalette.Id = 58
        Me.BarMenuChartPalette.ImageIndex = 28
        Me.BarMenuChartPalette.Name = "BarMenuChartPalette"
        Me.BarMenuChartPalette.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem21.Text = "Set chart colors..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip43.Items.Add(ToolTipItem21)
        Me.BarMenuChartPalette.SuperTip = SuperToolTip43
        '
        'btnChartTransparency
        '
        Me.btnChartTransparency.Caption = "Chart Transparency"
        Me.btnChartTransparency.Id = 72
        Me.btnChartTransparency.ImageIndex = 9
        Me.btnChartTransparency.LargeImageIndex = 9
        Me.btnChartTransparency.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbChartTransparency)})
        Me.btnChartTransparency.Name = "btnChartTransparency"
        Me.btnChartTransparency.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem11.Text = "Chart Transparency"
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Set the charts transparency level"
        SuperToolTip48.Items.Add(ToolTipTitleItem11)
        SuperToolTip48.Items.Add(ToolTipItem26)
        Me.btnChartTransparency.SuperTip = SuperToolTip48
        '
        'tbChartTransparency
        '
        Me.tbChartTransparency.Edit = Me.RepositoryItemTrackBar2
        Me.tbChartTransparency.EditHeight = 50
        Me.tbChartTransparency.EditValue = 0
        Me.tbChartTransparency.Id = 73
        Me.tbChartTransparency.Name = "tbChartTransparency"
        Me.tbChartTransparency.Width = 150
        '
        'RepositoryItemTrackBar2
        '
        Me.RepositoryItemTrackBar2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemTrackBar2.LargeChange = 15
        Me.RepositoryItemTrackBar2.Maximum = 255
        Me.RepositoryItemTrackBar2.Name = "RepositoryItemTrackBar2"
        Me.RepositoryItemTrackBar2.SmallChange = 10
        Me.RepositoryItemTrackBar2.TickFrequency = 15
        Me.RepositoryItemTrackBar2.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'btnCopyChartToClipboard
        '
        Me.btnCopyChartToClipboard.Caption = "Copy to clipboard"
        Me.btnCopyChartToClipboard.Id = 60
        Me.btnCopyChartToClipboard.ImageIndex = 7
        Me.btnCopyChartToClipboard.Name = "btnCopyChartToClipboard"
        Me.btnCopyChartToClipboard.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem23.Text = "Capture the Chart as an image and copy it to the clipboard."
        SuperToolTip44.Items.Add(ToolTipItem23)
        Me.btnCopyChartToClipboard.SuperTip = SuperToolTip44
        '
        'btnConfigureChart
        '
        Me.btnConfigureChart.Caption = "Configuration Options"
        Me.btnConfigureChart.Id = 61
        Me.btnConfigureChart.ImageIndex = 27
        Me.btnConfigureChart.Name = "btnConfigureChart"
        Me.btnConfigureChart.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem24.Text = "Configuration Options"
        SuperToolTip45.Items.Add(ToolTipItem24)
        Me.btnConfigureChart.SuperTip = SuperToolTip45
        '
        'btnAddStickyNote
        '
        Me.btnAddStickyNote.Caption = "Add Sticky Note"
        Me.btnAddStickyNote.Id = 82
        Me.btnAddStickyNote.ImageIndex = 10
        Me.btnAddStickyNote.Name = "btnAddStickyNote"
        Me.btnAddStickyNote.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem25.Text = "Add a Sticky Note"
        SuperToolTip46.Items.Add(ToolTipItem25)
        Me.btnAddStickyNote.SuperTip = SuperToolTip46
        '
        'btnAddToFavorites
        '
        Me.btnAddToFavorites.Caption = "Add to Favorites"
        Me.btnAddToFavorites.Id = 94
        Me.btnAddToFavorites.ImageIndex = 21
        Me.btnAddToFavorites.Name = "btnAddToFavorites"
        ToolTipTitleItem12.Text = "Add to Favorites"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Add this workbook to your Favorites menu on the start page"
        SuperToolTip49.Items.Add(ToolTipTitleItem12)
        SuperToolTip49.Items.Add(ToolTipItem27)
        Me.btnAddToFavorites.SuperTip = SuperToolTip49
        '
        'btnExcelLikeCustomizationForm
        '
        Me.btnExcelLikeCustomizationForm.Caption = "Customize"
        Me.btnExcelLikeCustomizationForm.Id = 95
        Me.btnExcelLikeCustomizationForm.ImageIndex = 22
        Me.btnExcelLikeCustomizationForm.Name = "btnExcelLikeCustomizationForm"
        ToolTipTitleItem13.Text = "Customization Window"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Excel™ like graphical customization window to help you layout the pivoted fields " & _
            "within the Rows, Columns and Data area."
        SuperToolTip50.Items.Add(ToolTipTitleItem13)
        SuperToolTip50.Items.Add(ToolTipItem28)
        Me.btnExcelLikeCustomizationForm.SuperTip = SuperToolTip50
        '
        'cboRunModes
        '
        Me.cboRunModes.Caption = "Run Mode: "
        Me.cboRunModes.Edit = Me.repRunModesEdit
        Me.cboRunModes.EditValue = "Run & Save Cube"
        Me.cboRunModes.Id = 103
        Me.cboRunModes.Name = "cboRunModes"
        Me.cboRunModes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipTitleItem14.Text = "Run Modes"
        ToolTipItem29.LeftIndent = 6
        ToolTipTitleItem15.LeftIndent = 6
        ToolTipTitleItem15.Text = "ValtaTec Analytics"
        SuperToolTip51.Items.Add(ToolTipTitleItem14)
        SuperToolTip51.Items.Add(ToolTipItem29)
        SuperToolTip51.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip51.Items.Add(ToolTipTitleItem15)
        Me.cboRunModes.SuperTip = SuperToolTip51
        Me.cboRunModes.Width = 115
        '
        'repRunModesEdit
        '
        Me.repRunModesEdit.AutoHeight = False
        Me.repRunModesEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repRunModesEdit.Items.AddRange(New Object() {"Run Direct", "Run via Web Service", "Run & Save Cube"})
        Me.repRunModesEdit.Name = "repRunModesEdit"
        Me.repRunModesEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1121, 39)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 628)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1121, 24)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 39)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 589)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1121, 39)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 589)
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(22, "ExcelLikeCustomizationForm2.gif")
        Me.ImageCollection1.Images.SetKeyName(23, "RemoveFilterIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(24, "CustomGrouping24.gif")
        Me.ImageCollection1.Images.SetKeyName(25, "FilterLists24.gif")
        Me.ImageCollection1.Images.SetKeyName(26, "EditorIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(27, "OptionsIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(28, "ChartColors.gif")
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Test"
        Me.BarButtonItem1.Id = 86
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'RepositoryItemTrackBar1
        '
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Caption = "Run Direct"
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'repRunModes
        '
        Me.repRunModes.AutoHeight = False
        Me.repRunModes.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repRunModes.Name = "repRunModes"
        '
        'AlternateImages
        '
        Me.AlternateImages.ImageSize = New System.Drawing.Size(24, 24)
        Me.AlternateImages.ImageStream = CType(resources.GetObject("AlternateImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.AlternateImages.Images.SetKeyName(0, "CellFormatting.gif")
        Me.AlternateImages.Images.SetKeyName(1, "ConditionalFormatting.gif")
        Me.AlternateImages.Images.SetKeyName(2, "ReportOptions2.gif")
        Me.AlternateImages.Images.SetKeyName(3, "Functions.gif")
        Me.AlternateImages.Images.SetKeyName(4, "ExportData2.gif")
        Me.AlternateImages.Images.SetKeyName(5, "ChartType2.gif")
        Me.AlternateImages.Images.SetKeyName(6, "ChartColors.gif")
        Me.AlternateImages.Images.SetKeyName(7, "CopyChartToClipboard.gif")
        Me.AlternateImages.Images.SetKeyName(8, "ReportParts.gif")
        Me.AlternateImages.Images.SetKeyName(9, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(10, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(11, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(12, "BestFit.gif")
        Me.AlternateImages.Images.SetKeyName(13, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(14, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(15, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(16, "DecimalRight.gif")
        Me.AlternateImages.Images.SetKeyName(17, "DecimalLeft.gif")
        Me.AlternateImages.Images.SetKeyName(18, "DollarSign.gif")
        Me.AlternateImages.Images.SetKeyName(19, "Comma.gif")
        Me.AlternateImages.Images.SetKeyName(20, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(21, "Blank.gif")
        Me.AlternateImages.Images.SetKeyName(22, "PivotFormatting.gif")
        Me.AlternateImages.Images.SetKeyName(23, "RemoveFilterIcon24.gif")
        '
        'ImageCollection2
        '
        Me.ImageCollection2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'LoadingPanel
        '
        Me.LoadingPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.LoadingPanel.Controls.Add(Me.lblLoadingCaption)
        Me.LoadingPanel.Location = New System.Drawing.Point(375, 187)
        Me.LoadingPanel.Name = "LoadingPanel"
        Me.LoadingPanel.Size = New System.Drawing.Size(286, 62)
        Me.LoadingPanel.TabIndex = 6
        Me.LoadingPanel.Visible = False
        '
        'lblLoadingCaption
        '
        Me.lblLoadingCaption.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingCaption.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblLoadingCaption.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblLoadingCaption.Location = New System.Drawing.Point(5, 25)
        Me.lblLoadingCaption.Name = "lblLoadingCaption"
        Me.lblLoadingCaption.Size = New System.Drawing.Size(276, 20)
        Me.lblLoadingCaption.TabIndex = 0
        Me.lblLoadingCaption.Text = "Loading..."
        '
        'pnlReportTitle
        '
        Me.pnlReportTitle.BackColor = System.Drawing.Color.White
        Me.pnlReportTitle.Controls.Add(Me.LayoutControl1)
        Me.pnlReportTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReportTitle.Location = New System.Drawing.Point(0, 39)
        Me.pnlReportTitle.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlReportTitle.Name = "pnlReportTitle"
        Me.pnlReportTitle.Size = New System.Drawing.Size(1121, 58)
        Me.pnlReportTitle.TabIndex = 7
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.lblHeader2)
        Me.LayoutControl1.Controls.Add(Me.lblHeader1)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1121, 58)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'lblHeader2
        '
        Me.lblHeader2.Location = New System.Drawing.Point(526, 35)
        Me.lblHeader2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblHeader2.Name = "lblHeader2"
        Me.lblHeader2.Size = New System.Drawing.Size(51, 13)
        Me.lblHeader2.StyleController = Me.LayoutControl1
        Me.lblHeader2.TabIndex = 6
        Me.lblHeader2.Text = "lblHeader2"
        '
        'lblHeader1
        '
        Me.lblHeader1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader1.Location = New System.Drawing.Point(514, 12)
        Me.lblHeader1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lblHeader1.Name = "lblHeader1"
        Me.lblHeader1.Size = New System.Drawing.Size(76, 19)
        Me.lblHeader1.StyleController = Me.LayoutControl1
        Me.lblHeader1.TabIndex = 5
        Me.lblHeader1.Text = "lblHeader1"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1104, 60)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.lblHeader1
        Me.LayoutControlItem2.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1084, 23)
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.lblHeader2
        Me.LayoutControlItem1.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1084, 17)
        Me.LayoutControlItem1.Text = "LayoutControlItem1"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'SplitterControl2
        '
        Me.SplitterControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterControl2.Location = New System.Drawing.Point(0, 97)
        Me.SplitterControl2.Name = "SplitterControl2"
        Me.SplitterControl2.Size = New System.Drawing.Size(1121, 5)
        Me.SplitterControl2.TabIndex = 8
        Me.SplitterControl2.TabStop = False
        '
        'PivotReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1121, 652)
        Me.Controls.Add(Me.LoadingPanel)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl2)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.Chart)
        Me.Controls.Add(Me.BottomFullPanel)
        Me.Controls.Add(Me.pnlReportTitle)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PivotReportForm"
        Me.Text = "ValtaTec Workbook"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.BottomFullPanel.ResumeLayout(False)
        CType(Me.ViewTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ViewTabs.ResumeLayout(False)
        Me.ViewContextMenu.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdMenu.ResumeLayout(False)
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repRunModesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repRunModes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlternateImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadingPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoadingPanel.ResumeLayout(False)
        Me.pnlReportTitle.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
