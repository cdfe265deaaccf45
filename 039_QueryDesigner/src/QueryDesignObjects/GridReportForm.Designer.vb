Namespace QueryDesignObjects
Partial Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridReportForm))
        Dim SideBySideBarSeriesLabel1 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip52 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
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
        Me.HeaderImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Chart = New DevExpress.XtraCharts.ChartControl
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.lblStatus = New DevExpress.XtraBars.BarStaticItem
        Me.lblSummation = New DevExpress.XtraBars.BarStaticItem
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.btnForecastWizard = New DevExpress.XtraBars.BarButtonItem
        Me.btnWorkbookProperties = New DevExpress.XtraBars.BarButtonItem
        Me.btnAlert = New DevExpress.XtraBars.BarButtonItem
        Me.bbFormat = New DevExpress.XtraBars.BarButtonItem
        Me.bbExceptionHighlighting = New DevExpress.XtraBars.BarButtonItem
        Me.btnTotalsFormatting = New DevExpress.XtraBars.BarSubItem
        Me.btnShowColumnHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowFooter = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowHorizontalLines = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowVerticalLines = New DevExpress.XtraBars.BarCheckItem
        Me.btnColorEvenRows = New DevExpress.XtraBars.BarCheckItem
        Me.btnColorOddRows = New DevExpress.XtraBars.BarCheckItem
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
        Me.cboRunModes = New DevExpress.XtraBars.BarEditItem
        Me.repRunModesEdit = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.cboPriceLists = New DevExpress.XtraBars.BarEditItem
        Me.repPriceLists = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.cboShowForecastIn = New DevExpress.XtraBars.BarEditItem
        Me.repShowForecastIn = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnShowTotalsFar = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowTotalsNear = New DevExpress.XtraBars.BarCheckItem
        Me.btnDataItemsInColumnArea = New DevExpress.XtraBars.BarCheckItem
        Me.btnDataItemsInRowArea = New DevExpress.XtraBars.BarCheckItem
        Me.btnCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnSelectedCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnTotalCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.btnGrandTotalCellAppearance = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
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
        Me.TheGrid = New DevExpress.XtraGrid.GridControl
        Me.ColumnMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditColumnHeaderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.SubTotalsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplyTotalsNONE = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplyTotalsSUM = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplyTotalsAVG = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplyTotalsCOUNT = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplyTotalsMIN = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplyTotalsMAX = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.FormatDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveFormattingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.AppearancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuColumnBackcolor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuColumnBackcolor2 = New System.Windows.Forms.ToolStripMenuItem
        Me.GradientModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuColumnGradientModeHorz = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuColumnGradientModeVert = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuColumnGradientModeNone = New System.Windows.Forms.ToolStripMenuItem
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeaderFont = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuColumnFont = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDisplayAsProgressBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClearProgressBar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.AlignDataToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.LeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CenterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlignColumnHeaderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LeftToolStripMenuItemHeader = New System.Windows.Forms.ToolStripMenuItem
        Me.CenterToolStripMenuItemHeader = New System.Windows.Forms.ToolStripMenuItem
        Me.RightToolStripMenuItemHeader = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyRowDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.btnShowEditor = New DevExpress.XtraBars.BarButtonItem
        Me.BottomFullPanel.SuspendLayout()
        CType(Me.ViewTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ViewTabs.SuspendLayout()
        Me.ViewContextMenu.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repRunModesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPriceLists, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repShowForecastIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadingPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoadingPanel.SuspendLayout()
        Me.pnlReportTitle.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TheGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnMenu.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomFullPanel
        '
        Me.BottomFullPanel.Controls.Add(Me.ViewTabs)
        Me.BottomFullPanel.Controls.Add(Me.Panel2)
        Me.BottomFullPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomFullPanel.Location = New System.Drawing.Point(0, 565)
        Me.BottomFullPanel.Name = "BottomFullPanel"
        Me.BottomFullPanel.Size = New System.Drawing.Size(1321, 26)
        Me.BottomFullPanel.TabIndex = 0
        '
        'ViewTabs
        '
        Me.ViewTabs.AllowDrop = True
        Me.ViewTabs.ClosePageButtonShowMode = DevExpress.XtraTab.ClosePageButtonShowMode.InAllTabPagesAndTabControlHeader
        Me.ViewTabs.ContextMenuStrip = Me.ViewContextMenu
        Me.ViewTabs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ViewTabs.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.ViewTabs.Location = New System.Drawing.Point(0, 1)
        Me.ViewTabs.MultiLine = DevExpress.Utils.DefaultBoolean.[False]
        Me.ViewTabs.Name = "ViewTabs"
        Me.ViewTabs.SelectedTabPage = Me.tpDefault
        Me.ViewTabs.Size = New System.Drawing.Size(1087, 25)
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
        Me.tpDefault.Size = New System.Drawing.Size(1081, 0)
        Me.tpDefault.Text = "Default"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ProgressBar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(1087, 0)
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
        'HeaderImages
        '
        Me.HeaderImages.ImageStream = CType(resources.GetObject("HeaderImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HeaderImages.TransparentColor = System.Drawing.Color.Transparent
        Me.HeaderImages.Images.SetKeyName(0, "TransparentImage16.gif")
        Me.HeaderImages.Images.SetKeyName(1, "filter_data_16.gif")
        '
        'Chart
        '
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Top
        Me.Chart.Location = New System.Drawing.Point(0, 102)
        Me.Chart.Name = "Chart"
        Me.Chart.PaletteName = "Chameleon"
        Me.Chart.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        SideBySideBarSeriesLabel1.LineVisible = True
        Me.Chart.SeriesTemplate.Label = SideBySideBarSeriesLabel1
        Me.Chart.Size = New System.Drawing.Size(1321, 200)
        Me.Chart.TabIndex = 2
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.lblStatus, Me.bbFormat, Me.bbExceptionHighlighting, Me.btnTotalsFormatting, Me.btnShowColumnHeaders, Me.btnShowHorizontalLines, Me.btnShowVerticalLines, Me.btnExport, Me.bbExportToExcel, Me.btnExportToText, Me.btnExportToPDF, Me.btnExportToHTML, Me.btnExportToXML, Me.btnChartTypes, Me.btnBar, Me.btnStackedBar, Me.btnFullStackedBar, Me.btnPie, Me.btnDoughnut, Me.btnPoint, Me.btnLine, Me.btnStepLine, Me.btnSpline, Me.btnArea, Me.btnSplineArea, Me.btnPie3D, Me.btnDoughnut3D, Me.btnLine3D, Me.btnStepLine3D, Me.btnArea3D, Me.btnSpline3D, Me.BarMenuChartPalette, Me.btnCopyChartToClipboard, Me.btnConfigureChart, Me.btnFunctions, Me.btnShowTotalsFar, Me.btnShowTotalsNear, Me.btnDataItemsInColumnArea, Me.btnDataItemsInRowArea, Me.btnChartTransparency, Me.tbChartTransparency, Me.btnCellAppearance, Me.btnSelectedCellAppearance, Me.btnTotalCellAppearance, Me.btnGrandTotalCellAppearance, Me.btnAddStickyNote, Me.btnWorkbookProperties, Me.BarButtonItem1, Me.btnBestFitColumns, Me.btnDollars, Me.btnCommas, Me.btnAddDecimals, Me.btnSubtractDecimals, Me.btnAlert, Me.btnAddToFavorites, Me.btnColorEvenRows, Me.btnColorOddRows, Me.btnForecastWizard, Me.btnShowFooter, Me.cboPriceLists, Me.cboShowForecastIn, Me.lblSummation, Me.cboRunModes, Me.btnShowEditor})
        Me.BarManager1.MaxItemId = 106
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTrackBar1, Me.RepositoryItemTrackBar2, Me.repPriceLists, Me.RepositoryItemTextEdit1, Me.repShowForecastIn, Me.repRunModesEdit})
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
        Me.lblSummation.Appearance.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummation.Appearance.Options.UseFont = True
        Me.lblSummation.Caption = "{lblSummation Text}"
        Me.lblSummation.Id = 103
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
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnForecastWizard), New DevExpress.XtraBars.LinkPersistInfo(Me.btnWorkbookProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAlert), New DevExpress.XtraBars.LinkPersistInfo(Me.bbFormat, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowEditor), New DevExpress.XtraBars.LinkPersistInfo(Me.bbExceptionHighlighting), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTotalsFormatting), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFunctions), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDollars, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCommas), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddDecimals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubtractDecimals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBestFitColumns), New DevExpress.XtraBars.LinkPersistInfo(Me.btnChartTypes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuChartPalette), New DevExpress.XtraBars.LinkPersistInfo(Me.btnChartTransparency), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCopyChartToClipboard), New DevExpress.XtraBars.LinkPersistInfo(Me.btnConfigureChart, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddStickyNote), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddToFavorites), New DevExpress.XtraBars.LinkPersistInfo(Me.cboRunModes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cboPriceLists), New DevExpress.XtraBars.LinkPersistInfo(Me.cboShowForecastIn)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Workbook Menu"
        '
        'btnForecastWizard
        '
        Me.btnForecastWizard.Caption = "Forecast Wizard"
        Me.btnForecastWizard.Id = 98
        Me.btnForecastWizard.ImageIndex = 22
        Me.btnForecastWizard.Name = "btnForecastWizard"
        ToolTipTitleItem21.Text = "Forecast Wizard"
        ToolTipItem21.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem21.Appearance.Options.UseImage = True
        ToolTipItem21.Image = CType(resources.GetObject("ToolTipItem21.Image"), System.Drawing.Image)
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Click here to open the forecast wizard and edit the settings for this forecast de" & _
            "finition."
        SuperToolTip5.Items.Add(ToolTipTitleItem21)
        SuperToolTip5.Items.Add(ToolTipItem21)
        Me.btnForecastWizard.SuperTip = SuperToolTip5
        Me.btnForecastWizard.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnWorkbookProperties
        '
        Me.btnWorkbookProperties.Caption = "Workbook Properties"
        Me.btnWorkbookProperties.Id = 83
        Me.btnWorkbookProperties.ImageIndex = 11
        Me.btnWorkbookProperties.Name = "btnWorkbookProperties"
        Me.btnWorkbookProperties.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem22.Text = "Workbook Properties"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "View or Modify the general properties of this workbook."
        SuperToolTip6.Items.Add(ToolTipTitleItem22)
        SuperToolTip6.Items.Add(ToolTipItem22)
        Me.btnWorkbookProperties.SuperTip = SuperToolTip6
        '
        'btnAlert
        '
        Me.btnAlert.Caption = "Alerts"
        Me.btnAlert.Id = 93
        Me.btnAlert.ImageIndex = 20
        Me.btnAlert.LargeImageIndex = 20
        Me.btnAlert.Name = "btnAlert"
        ToolTipTitleItem23.Text = "Alert"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Configure this workbook to be an Alert, and have it Alert you to issues with you" & _
            "r data. "
        ToolTipTitleItem24.LeftIndent = 6
        ToolTipTitleItem24.Text = "Help"
        SuperToolTip7.Items.Add(ToolTipTitleItem23)
        SuperToolTip7.Items.Add(ToolTipItem23)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip7.Items.Add(ToolTipTitleItem24)
        Me.btnAlert.SuperTip = SuperToolTip7
        '
        'bbFormat
        '
        Me.bbFormat.Caption = "Format"
        Me.bbFormat.Id = 1
        Me.bbFormat.ImageIndex = 0
        Me.bbFormat.LargeImageIndex = 0
        Me.bbFormat.Name = "bbFormat"
        Me.bbFormat.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        ToolTipTitleItem25.Text = "Format Cell"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Apply formatting to the selected data element"
        SuperToolTip8.Items.Add(ToolTipTitleItem25)
        SuperToolTip8.Items.Add(ToolTipItem24)
        Me.bbFormat.SuperTip = SuperToolTip8
        '
        'bbExceptionHighlighting
        '
        Me.bbExceptionHighlighting.Caption = "Exception Highlighting"
        Me.bbExceptionHighlighting.Id = 2
        Me.bbExceptionHighlighting.ImageIndex = 1
        Me.bbExceptionHighlighting.LargeImageIndex = 0
        Me.bbExceptionHighlighting.Name = "bbExceptionHighlighting"
        Me.bbExceptionHighlighting.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        ToolTipTitleItem26.Text = "Exception Highlighting"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Allows you to perform Conditional Formatting on data in your report.  For instanc" & _
            "e; If margin is less then 20%, highlight the field in Red."
        SuperToolTip9.Items.Add(ToolTipTitleItem26)
        SuperToolTip9.Items.Add(ToolTipItem25)
        Me.bbExceptionHighlighting.SuperTip = SuperToolTip9
        '
        'btnTotalsFormatting
        '
        Me.btnTotalsFormatting.Caption = "Format Totals"
        Me.btnTotalsFormatting.Id = 11
        Me.btnTotalsFormatting.ImageIndex = 2
        Me.btnTotalsFormatting.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowFooter), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowHorizontalLines, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowVerticalLines), New DevExpress.XtraBars.LinkPersistInfo(Me.btnColorEvenRows, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnColorOddRows)})
        Me.btnTotalsFormatting.Name = "btnTotalsFormatting"
        Me.btnTotalsFormatting.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem27.Text = "General Report Formatting" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Click this option to enable and disable reporting options to finely tune your rep" & _
            "ort"
        ToolTipTitleItem28.LeftIndent = 6
        ToolTipTitleItem28.Text = "Help"
        SuperToolTip10.Items.Add(ToolTipTitleItem27)
        SuperToolTip10.Items.Add(ToolTipItem26)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip10.Items.Add(ToolTipTitleItem28)
        Me.btnTotalsFormatting.SuperTip = SuperToolTip10
        '
        'btnShowColumnHeaders
        '
        Me.btnShowColumnHeaders.Caption = "Show Column Headers"
        Me.btnShowColumnHeaders.Checked = True
        Me.btnShowColumnHeaders.Id = 20
        Me.btnShowColumnHeaders.Name = "btnShowColumnHeaders"
        '
        'btnShowFooter
        '
        Me.btnShowFooter.Caption = "Show Footer"
        Me.btnShowFooter.Id = 99
        Me.btnShowFooter.Name = "btnShowFooter"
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
        'btnColorEvenRows
        '
        Me.btnColorEvenRows.Caption = "Highlight Even Rows"
        Me.btnColorEvenRows.Id = 96
        Me.btnColorEvenRows.Name = "btnColorEvenRows"
        '
        'btnColorOddRows
        '
        Me.btnColorOddRows.Caption = "Highlight Odd Rows"
        Me.btnColorOddRows.Id = 97
        Me.btnColorOddRows.Name = "btnColorOddRows"
        '
        'btnFunctions
        '
        Me.btnFunctions.Caption = "Functions"
        Me.btnFunctions.Id = 62
        Me.btnFunctions.ImageIndex = 3
        Me.btnFunctions.Name = "btnFunctions"
        ToolTipTitleItem29.Text = "Calculated Fields"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Manage the user-defined calculated fields for this report." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "User-defined calcula" & _
            "ted fields are fields that you define based on a formula"
        SuperToolTip11.Items.Add(ToolTipTitleItem29)
        SuperToolTip11.Items.Add(ToolTipItem27)
        Me.btnFunctions.SuperTip = SuperToolTip11
        '
        'btnExport
        '
        Me.btnExport.Caption = "Export"
        Me.btnExport.Id = 30
        Me.btnExport.ImageIndex = 4
        Me.btnExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbExportToExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToText), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToHTML), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToXML)})
        Me.btnExport.Name = "btnExport"
        Me.btnExport.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem28.Text = "Export Report Data"
        SuperToolTip12.Items.Add(ToolTipItem28)
        Me.btnExport.SuperTip = SuperToolTip12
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
        ToolTipItem29.Text = "Format with $ sign"
        SuperToolTip13.Items.Add(ToolTipItem29)
        Me.btnDollars.SuperTip = SuperToolTip13
        '
        'btnCommas
        '
        Me.btnCommas.Caption = "Commas"
        Me.btnCommas.Id = 90
        Me.btnCommas.ImageIndex = 19
        Me.btnCommas.Name = "btnCommas"
        ToolTipItem30.Text = "Format with comma's" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip14.Items.Add(ToolTipItem30)
        Me.btnCommas.SuperTip = SuperToolTip14
        '
        'btnAddDecimals
        '
        Me.btnAddDecimals.Caption = "Add Decimals"
        Me.btnAddDecimals.Id = 91
        Me.btnAddDecimals.ImageIndex = 17
        Me.btnAddDecimals.Name = "btnAddDecimals"
        ToolTipItem31.Text = "Increase decimals"
        SuperToolTip15.Items.Add(ToolTipItem31)
        Me.btnAddDecimals.SuperTip = SuperToolTip15
        '
        'btnSubtractDecimals
        '
        Me.btnSubtractDecimals.Caption = "Subtract Decimals"
        Me.btnSubtractDecimals.Id = 92
        Me.btnSubtractDecimals.ImageIndex = 16
        Me.btnSubtractDecimals.Name = "btnSubtractDecimals"
        ToolTipItem32.Text = "Decrease decimals" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip16.Items.Add(ToolTipItem32)
        Me.btnSubtractDecimals.SuperTip = SuperToolTip16
        '
        'btnBestFitColumns
        '
        Me.btnBestFitColumns.Caption = "Best Fit Columns"
        Me.btnBestFitColumns.Id = 87
        Me.btnBestFitColumns.ImageIndex = 12
        Me.btnBestFitColumns.LargeImageIndex = 12
        Me.btnBestFitColumns.Name = "btnBestFitColumns"
        ToolTipItem33.Text = "Best fit all columns"
        SuperToolTip17.Items.Add(ToolTipItem33)
        Me.btnBestFitColumns.SuperTip = SuperToolTip17
        '
        'btnChartTypes
        '
        Me.btnChartTypes.Caption = "Chart Types"
        Me.btnChartTypes.Id = 40
        Me.btnChartTypes.ImageIndex = 5
        Me.btnChartTypes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStackedBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFullStackedBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPie), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDoughnut), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStepLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpline), New DevExpress.XtraBars.LinkPersistInfo(Me.btnArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSplineArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPie3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDoughnut3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStepLine3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnArea3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpline3D)})
        Me.btnChartTypes.Name = "btnChartTypes"
        Me.btnChartTypes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem34.Text = "Select Chart Type"
        SuperToolTip18.Items.Add(ToolTipItem34)
        Me.btnChartTypes.SuperTip = SuperToolTip18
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
        Me.BarMenuChartPalette.ImageIndex = 24
        Me.BarMenuChartPalette.Name = "BarMenuChartPalette"
        Me.BarMenuChartPalette.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem35.Text = "Set chart colors..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip19.Items.Add(ToolTipItem35)
        Me.BarMenuChartPalette.SuperTip = SuperToolTip19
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
        ToolTipTitleItem30.Text = "Chart Transparency"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Set the charts transparency level"
        SuperToolTip20.Items.Add(ToolTipTitleItem30)
        SuperToolTip20.Items.Add(ToolTipItem36)
        Me.btnChartTransparency.SuperTip = SuperToolTip20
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
        ToolTipTitleItem31.Text = "Copy to Clipboard"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Capture the screen as an image and copy it to the clipboard."
        SuperToolTip21.Items.Add(ToolTipTitleItem31)
        SuperToolTip21.Items.Add(ToolTipItem37)
        Me.btnCopyChartToClipboard.SuperTip = SuperToolTip21
        '
        'btnConfigureChart
        '
        Me.btnConfigureChart.Caption = "Configuration Options"
        Me.btnConfigureChart.Id = 61
        Me.btnConfigureChart.ImageIndex = 23
        Me.btnConfigureChart.Name = "btnConfigureChart"
        Me.btnConfigureChart.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem38.Text = "Configuration Options"
        SuperToolTip22.Items.Add(ToolTipItem38)
        Me.btnConfigureChart.SuperTip = SuperToolTip22
        '
        'btnAddStickyNote
        '
        Me.btnAddStickyNote.Caption = "Add Sticky Note"
        Me.btnAddStickyNote.Id = 82
        Me.btnAddStickyNote.ImageIndex = 10
        Me.btnAddStickyNote.Name = "btnAddStickyNote"
        Me.btnAddStickyNote.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipItem39.Text = "Add a Sticky Note"
        SuperToolTip23.Items.Add(ToolTipItem39)
        Me.btnAddStickyNote.SuperTip = SuperToolTip23
        '
        'btnAddToFavorites
        '
        Me.btnAddToFavorites.Caption = "Add to Favorites"
        Me.btnAddToFavorites.Id = 94
        Me.btnAddToFavorites.ImageIndex = 21
        Me.btnAddToFavorites.Name = "btnAddToFavorites"
        ToolTipTitleItem32.Text = "Add to Favorites"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Add this workbook to your Favorites menu on the start page"
        SuperToolTip24.Items.Add(ToolTipTitleItem32)
        SuperToolTip24.Items.Add(ToolTipItem40)
        Me.btnAddToFavorites.SuperTip = SuperToolTip24
        '
        'cboRunModes
        '
        Me.cboRunModes.Caption = "Run Mode: "
        Me.cboRunModes.Edit = Me.repRunModesEdit
        Me.cboRunModes.Id = 104
        Me.cboRunModes.Name = "cboRunModes"
        Me.cboRunModes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.cboRunModes.Width = 150
        '
        'repRunModesEdit
        '
        Me.repRunModesEdit.AutoHeight = False
        Me.repRunModesEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repRunModesEdit.Name = "repRunModesEdit"
        Me.repRunModesEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'cboPriceLists
        '
        Me.cboPriceLists.Caption = "Price List"
        Me.cboPriceLists.Edit = Me.repPriceLists
        Me.cboPriceLists.Id = 100
        Me.cboPriceLists.Name = "cboPriceLists"
        Me.cboPriceLists.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'repPriceLists
        '
        Me.repPriceLists.AutoHeight = False
        Me.repPriceLists.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repPriceLists.Name = "repPriceLists"
        Me.repPriceLists.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'cboShowForecastIn
        '
        Me.cboShowForecastIn.Caption = "Show in"
        Me.cboShowForecastIn.Edit = Me.repShowForecastIn
        Me.cboShowForecastIn.Id = 102
        Me.cboShowForecastIn.Name = "cboShowForecastIn"
        Me.cboShowForecastIn.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'repShowForecastIn
        '
        Me.repShowForecastIn.AutoHeight = False
        Me.repShowForecastIn.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repShowForecastIn.Name = "repShowForecastIn"
        Me.repShowForecastIn.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1321, 39)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 591)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1321, 24)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 39)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 552)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1321, 39)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 552)
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(22, "WizardIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(23, "OptionsIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(24, "ChartColors.gif")
        Me.ImageCollection1.Images.SetKeyName(25, "EditorIcon24.gif")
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
        'ImageCollection2
        '
        Me.ImageCollection2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection2.ImageStream = CType(resources.GetObject("ImageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'LoadingPanel
        '
        Me.LoadingPanel.Controls.Add(Me.lblLoadingCaption)
        Me.LoadingPanel.Location = New System.Drawing.Point(308, 234)
        Me.LoadingPanel.Name = "LoadingPanel"
        Me.LoadingPanel.Size = New System.Drawing.Size(200, 62)
        Me.LoadingPanel.TabIndex = 6
        Me.LoadingPanel.Visible = False
        '
        'lblLoadingCaption
        '
        Me.lblLoadingCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingCaption.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblLoadingCaption.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblLoadingCaption.Location = New System.Drawing.Point(5, 25)
        Me.lblLoadingCaption.Name = "lblLoadingCaption"
        Me.lblLoadingCaption.Size = New System.Drawing.Size(190, 20)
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
        Me.pnlReportTitle.Size = New System.Drawing.Size(1321, 58)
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
        Me.LayoutControl1.Size = New System.Drawing.Size(1321, 58)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'lblHeader2
        '
        Me.lblHeader2.Location = New System.Drawing.Point(626, 35)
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
        Me.lblHeader1.Location = New System.Drawing.Point(614, 12)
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
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1304, 60)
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
        Me.LayoutControlItem2.Size = New System.Drawing.Size(1284, 23)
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
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1284, 17)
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
        Me.SplitterControl2.Size = New System.Drawing.Size(1321, 5)
        Me.SplitterControl2.TabIndex = 8
        Me.SplitterControl2.TabStop = False
        '
        'TheGrid
        '
        Me.TheGrid.ContextMenuStrip = Me.ColumnMenu
        Me.TheGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TheGrid.Location = New System.Drawing.Point(0, 307)
        Me.TheGrid.MainView = Me.GridView1
        Me.TheGrid.MenuManager = Me.BarManager1
        Me.TheGrid.Name = "TheGrid"
        Me.TheGrid.Size = New System.Drawing.Size(1321, 258)
        Me.TheGrid.TabIndex = 9
        Me.TheGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'ColumnMenu
        '
        Me.ColumnMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditColumnHeaderToolStripMenuItem, Me.ToolStripMenuItem6, Me.SubTotalsToolStripMenuItem, Me.ToolStripMenuItem4, Me.FormatDataToolStripMenuItem, Me.RemoveFormattingToolStripMenuItem1, Me.ToolStripMenuItem3, Me.AppearancesToolStripMenuItem, Me.FontToolStripMenuItem, Me.ToolStripMenuItem9, Me.mnuDisplayAsProgressBar, Me.mnuClearProgressBar, Me.ToolStripMenuItem7, Me.AlignDataToolStripMenuItem1, Me.AlignColumnHeaderToolStripMenuItem, Me.ToolStripMenuItem8, Me.CopyRowDataToolStripMenuItem})
        Me.ColumnMenu.Name = "ColumnMenu"
        Me.ColumnMenu.Size = New System.Drawing.Size(223, 282)
        '
        'EditColumnHeaderToolStripMenuItem
        '
        Me.EditColumnHeaderToolStripMenuItem.Name = "EditColumnHeaderToolStripMenuItem"
        Me.EditColumnHeaderToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.EditColumnHeaderToolStripMenuItem.Text = "Edit Column Header"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(219, 6)
        '
        'SubTotalsToolStripMenuItem
        '
        Me.SubTotalsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApplyTotalsNONE, Me.ApplyTotalsSUM, Me.ApplyTotalsAVG, Me.ApplyTotalsCOUNT, Me.ApplyTotalsMIN, Me.ApplyTotalsMAX})
        Me.SubTotalsToolStripMenuItem.Name = "SubTotalsToolStripMenuItem"
        Me.SubTotalsToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.SubTotalsToolStripMenuItem.Text = "Apply Totals"
        '
        'ApplyTotalsNONE
        '
        Me.ApplyTotalsNONE.Name = "ApplyTotalsNONE"
        Me.ApplyTotalsNONE.Size = New System.Drawing.Size(128, 22)
        Me.ApplyTotalsNONE.Text = "None"
        '
        'ApplyTotalsSUM
        '
        Me.ApplyTotalsSUM.Name = "ApplyTotalsSUM"
        Me.ApplyTotalsSUM.Size = New System.Drawing.Size(128, 22)
        Me.ApplyTotalsSUM.Text = "Sum"
        '
        'ApplyTotalsAVG
        '
        Me.ApplyTotalsAVG.Name = "ApplyTotalsAVG"
        Me.ApplyTotalsAVG.Size = New System.Drawing.Size(128, 22)
        Me.ApplyTotalsAVG.Text = "Average"
        '
        'ApplyTotalsCOUNT
        '
        Me.ApplyTotalsCOUNT.Name = "ApplyTotalsCOUNT"
        Me.ApplyTotalsCOUNT.Size = New System.Drawing.Size(128, 22)
        Me.ApplyTotalsCOUNT.Text = "Count"
        '
        'ApplyTotalsMIN
        '
        Me.ApplyTotalsMIN.Name = "ApplyTotalsMIN"
        Me.ApplyTotalsMIN.Size = New System.Drawing.Size(128, 22)
        Me.ApplyTotalsMIN.Text = "Minimum"
        '
        'ApplyTotalsMAX
        '
        Me.ApplyTotalsMAX.Name = "ApplyTotalsMAX"
        Me.ApplyTotalsMAX.Size = New System.Drawing.Size(128, 22)
        Me.ApplyTotalsMAX.Text = "Maximum"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(219, 6)
        '
        'FormatDataToolStripMenuItem
        '
        Me.FormatDataToolStripMenuItem.Name = "FormatDataToolStripMenuItem"
        Me.FormatDataToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.FormatDataToolStripMenuItem.Text = "Format"
        '
        'RemoveFormattingToolStripMenuItem1
        '
        Me.RemoveFormattingToolStripMenuItem1.Name = "RemoveFormattingToolStripMenuItem1"
        Me.RemoveFormattingToolStripMenuItem1.Size = New System.Drawing.Size(222, 22)
        Me.RemoveFormattingToolStripMenuItem1.Text = "Remove Formatting"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(219, 6)
        '
        'AppearancesToolStripMenuItem
        '
        Me.AppearancesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuColumnBackcolor, Me.mnuColumnBackcolor2, Me.GradientModeToolStripMenuItem})
        Me.AppearancesToolStripMenuItem.Name = "AppearancesToolStripMenuItem"
        Me.AppearancesToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.AppearancesToolStripMenuItem.Text = "Background Colors"
        '
        'mnuColumnBackcolor
        '
        Me.mnuColumnBackcolor.Name = "mnuColumnBackcolor"
        Me.mnuColumnBackcolor.Size = New System.Drawing.Size(179, 22)
        Me.mnuColumnBackcolor.Text = "Background Color"
        '
        'mnuColumnBackcolor2
        '
        Me.mnuColumnBackcolor2.Name = "mnuColumnBackcolor2"
        Me.mnuColumnBackcolor2.Size = New System.Drawing.Size(179, 22)
        Me.mnuColumnBackcolor2.Text = "Background Color 2"
        '
        'GradientModeToolStripMenuItem
        '
        Me.GradientModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuColumnGradientModeHorz, Me.mnuColumnGradientModeVert, Me.ToolStripMenuItem5, Me.mnuColumnGradientModeNone})
        Me.GradientModeToolStripMenuItem.Name = "GradientModeToolStripMenuItem"
        Me.GradientModeToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.GradientModeToolStripMenuItem.Text = "Gradient Mode"
        '
        'mnuColumnGradientModeHorz
        '
        Me.mnuColumnGradientModeHorz.Name = "mnuColumnGradientModeHorz"
        Me.mnuColumnGradientModeHorz.Size = New System.Drawing.Size(129, 22)
        Me.mnuColumnGradientModeHorz.Text = "Horizontal"
        '
        'mnuColumnGradientModeVert
        '
        Me.mnuColumnGradientModeVert.Name = "mnuColumnGradientModeVert"
        Me.mnuColumnGradientModeVert.Size = New System.Drawing.Size(129, 22)
        Me.mnuColumnGradientModeVert.Text = "Vertical"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(126, 6)
        '
        'mnuColumnGradientModeNone
        '
        Me.mnuColumnGradientModeNone.Name = "mnuColumnGradientModeNone"
        Me.mnuColumnGradientModeNone.Size = New System.Drawing.Size(129, 22)
        Me.mnuColumnGradientModeNone.Text = "None"
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHeaderFont, Me.mnuColumnFont})
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.FontToolStripMenuItem.Text = "Fonts && Text Colors"
        '
        'mnuHeaderFont
        '
        Me.mnuHeaderFont.Name = "mnuHeaderFont"
        Me.mnuHeaderFont.Size = New System.Drawing.Size(117, 22)
        Me.mnuHeaderFont.Text = "Header"
        '
        'mnuColumnFont
        '
        Me.mnuColumnFont.Name = "mnuColumnFont"
        Me.mnuColumnFont.Size = New System.Drawing.Size(117, 22)
        Me.mnuColumnFont.Text = "Column"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(219, 6)
        '
        'mnuDisplayAsProgressBar
        '
        Me.mnuDisplayAsProgressBar.Name = "mnuDisplayAsProgressBar"
        Me.mnuDisplayAsProgressBar.Size = New System.Drawing.Size(222, 22)
        Me.mnuDisplayAsProgressBar.Text = "Display As Progress Bar"
        '
        'mnuClearProgressBar
        '
        Me.mnuClearProgressBar.Name = "mnuClearProgressBar"
        Me.mnuClearProgressBar.Size = New System.Drawing.Size(222, 22)
        Me.mnuClearProgressBar.Text = "Clear Progress Bar"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(219, 6)
        '
        'AlignDataToolStripMenuItem1
        '
        Me.AlignDataToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeftToolStripMenuItem, Me.CenterToolStripMenuItem, Me.RightToolStripMenuItem})
        Me.AlignDataToolStripMenuItem1.Name = "AlignDataToolStripMenuItem1"
        Me.AlignDataToolStripMenuItem1.Size = New System.Drawing.Size(222, 22)
        Me.AlignDataToolStripMenuItem1.Text = "Align Data"
        '
        'LeftToolStripMenuItem
        '
        Me.LeftToolStripMenuItem.Name = "LeftToolStripMenuItem"
        Me.LeftToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.LeftToolStripMenuItem.Text = "Left"
        '
        'CenterToolStripMenuItem
        '
        Me.CenterToolStripMenuItem.Name = "CenterToolStripMenuItem"
        Me.CenterToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.CenterToolStripMenuItem.Text = "Center"
        '
        'RightToolStripMenuItem
        '
        Me.RightToolStripMenuItem.Name = "RightToolStripMenuItem"
        Me.RightToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.RightToolStripMenuItem.Text = "Right"
        '
        'AlignColumnHeaderToolStripMenuItem
        '
        Me.AlignColumnHeaderToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeftToolStripMenuItemHeader, Me.CenterToolStripMenuItemHeader, Me.RightToolStripMenuItemHeader})
        Me.AlignColumnHeaderToolStripMenuItem.Name = "AlignColumnHeaderToolStripMenuItem"
        Me.AlignColumnHeaderToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.AlignColumnHeaderToolStripMenuItem.Text = "Align Column Header"
        '
        'LeftToolStripMenuItemHeader
        '
        Me.LeftToolStripMenuItemHeader.Name = "LeftToolStripMenuItemHeader"
        Me.LeftToolStripMenuItemHeader.Size = New System.Drawing.Size(109, 22)
        Me.LeftToolStripMenuItemHeader.Text = "Left"
        '
        'CenterToolStripMenuItemHeader
        '
        Me.CenterToolStripMenuItemHeader.Name = "CenterToolStripMenuItemHeader"
        Me.CenterToolStripMenuItemHeader.Size = New System.Drawing.Size(109, 22)
        Me.CenterToolStripMenuItemHeader.Text = "Center"
        '
        'RightToolStripMenuItemHeader
        '
        Me.RightToolStripMenuItemHeader.Name = "RightToolStripMenuItemHeader"
        Me.RightToolStripMenuItemHeader.Size = New System.Drawing.Size(109, 22)
        Me.RightToolStripMenuItemHeader.Text = "Right"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(219, 6)
        '
        'CopyRowDataToolStripMenuItem
        '
        Me.CopyRowDataToolStripMenuItem.Name = "CopyRowDataToolStripMenuItem"
        Me.CopyRowDataToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.CopyRowDataToolStripMenuItem.Text = "Copy Selection to Clipboard"
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GridView1.GridControl = Me.TheGrid
        Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowRowSizing = True
        Me.GridView1.OptionsFilter.UseNewCustomFilterDialog = True
        Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.PaintStyleName = "Skin"
        Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 302)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(1321, 5)
        Me.SplitterControl1.TabIndex = 10
        Me.SplitterControl1.TabStop = False
        '
        'btnShowEditor
        '
        Me.btnShowEditor.Caption = "BarButtonItem2"
        Me.btnShowEditor.Id = 105
        Me.btnShowEditor.ImageIndex = 25
        Me.btnShowEditor.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.btnShowEditor.Name = "btnShowEditor"
        ToolTipTitleItem1.Text = "Show Editor  [F9]"
        ToolTipItem43.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem43.Appearance.Options.UseImage = True
        ToolTipItem43.Image = CType(resources.GetObject("ToolTipItem25.Image"), System.Drawing.Image)
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Show the editor associated with this Workbook which will allow you to view and/or" & _
            " modify additional data elements that are relevant to this report."
        SuperToolTip52.Items.Add(ToolTipTitleItem1)
        SuperToolTip52.Items.Add(ToolTipItem43)
        Me.btnShowEditor.SuperTip = SuperToolTip52
        '
        'GridReportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1321, 615)
        Me.Controls.Add(Me.TheGrid)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.Chart)
        Me.Controls.Add(Me.SplitterControl2)
        Me.Controls.Add(Me.LoadingPanel)
        Me.Controls.Add(Me.BottomFullPanel)
        Me.Controls.Add(Me.pnlReportTitle)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GridReportForm"
        Me.Text = "ValtaTec Workbook"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.BottomFullPanel.ResumeLayout(False)
        CType(Me.ViewTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ViewTabs.ResumeLayout(False)
        Me.ViewContextMenu.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repRunModesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPriceLists, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repShowForecastIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadingPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoadingPanel.ResumeLayout(False)
        Me.pnlReportTitle.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TheGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnMenu.ResumeLayout(False)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
