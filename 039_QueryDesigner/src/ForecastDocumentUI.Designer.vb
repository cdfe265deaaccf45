Partial Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip1_1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series
        Dim SeriesLabel1 As DevExpress.XtraCharts.PointSeriesLabel = New DevExpress.XtraCharts.PointSeriesLabel
        Dim SplineSeriesView1 As DevExpress.XtraCharts.SplineSeriesView = New DevExpress.XtraCharts.SplineSeriesView
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series
        Dim SeriesLabel2 As DevExpress.XtraCharts.PointSeriesLabel = New DevExpress.XtraCharts.PointSeriesLabel
        Dim SplineSeriesView2 As DevExpress.XtraCharts.SplineSeriesView = New DevExpress.XtraCharts.SplineSeriesView
        Dim SeriesLabel3 As DevExpress.XtraCharts.PointSeriesLabel = New DevExpress.XtraCharts.PointSeriesLabel
        Dim SplineSeriesView3 As DevExpress.XtraCharts.SplineSeriesView = New DevExpress.XtraCharts.SplineSeriesView
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastDocumentUI))
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.btnWizard = New DevExpress.XtraBars.BarButtonItem
        Me.btnViewOptions = New DevExpress.XtraBars.BarSubItem
        Me.btnShowColumnGrandTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowColumnTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowRowGrandTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowRowTotals = New DevExpress.XtraBars.BarCheckItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.btnShowTotalsFarB = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowTotalsNearB = New DevExpress.XtraBars.BarCheckItem
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem
        Me.btnDataItemsInColumnAreaB = New DevExpress.XtraBars.BarCheckItem
        Me.btnDataItemsInRowAreaB = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowAllHeaders = New DevExpress.XtraBars.BarButtonItem
        Me.btnHideAllHeaders = New DevExpress.XtraBars.BarButtonItem
        Me.btnShowColumnHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowRowHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowDataHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowFilterHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowHorizontalLines = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowVerticalLines = New DevExpress.XtraBars.BarCheckItem
        Me.chkCustomPainting = New DevExpress.XtraBars.BarCheckItem
        Me.chkCustomCalcs = New DevExpress.XtraBars.BarCheckItem
        Me.btnRemoveFilters = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem
        Me.btnExportToExcel = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToText = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToPDF = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToHTML = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportToXML = New DevExpress.XtraBars.BarButtonItem
        Me.btnCopyImage = New DevExpress.XtraBars.BarButtonItem
        Me.btnExcelLikeCustomizationForm = New DevExpress.XtraBars.BarButtonItem
        Me.btnAddDecimals = New DevExpress.XtraBars.BarButtonItem
        Me.btnSubtractDecimals = New DevExpress.XtraBars.BarButtonItem
        Me.btnBestFitPivotGrid = New DevExpress.XtraBars.BarButtonItem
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
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.tbChartTransparency = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
        Me.btnHideChart = New DevExpress.XtraBars.BarButtonItem
        Me.btnRefreshAll = New DevExpress.XtraBars.BarButtonItem
        Me.btnChartOptions = New DevExpress.XtraBars.BarButtonItem
        Me.btnStickyNote = New DevExpress.XtraBars.BarButtonItem
        Me.cboCustomers = New DevExpress.XtraBars.BarEditItem
        Me.repCustomers = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.cboPriceLists = New DevExpress.XtraBars.BarEditItem
        Me.repPriceLists = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.lblStatus = New DevExpress.XtraBars.BarStaticItem
        Me.pg = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.lblSummation = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnShowTotalsFar = New DevExpress.XtraBars.BarButtonItem
        Me.btnShowTotalsNear = New DevExpress.XtraBars.BarButtonItem
        Me.btnDataItemsInColumnArea = New DevExpress.XtraBars.BarButtonItem
        Me.btnDataItemsInRowArea = New DevExpress.XtraBars.BarButtonItem
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.RepositoryItemTextEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlChartTop = New System.Windows.Forms.Panel
        Me.Chart = New DevExpress.XtraCharts.ChartControl
        Me.pnlChartTabsTop = New System.Windows.Forms.Panel
        Me.ChartViewTabs = New DevExpress.XtraTab.XtraTabControl
        Me.tpMixedSeries = New DevExpress.XtraTab.XtraTabPage
        Me.tpTrend = New DevExpress.XtraTab.XtraTabPage
        Me.tpYearOverYear = New DevExpress.XtraTab.XtraTabPage
        Me.tpDynamic = New DevExpress.XtraTab.XtraTabPage
        Me.pnlChartShowOptions = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboChartMeasure = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkShowOptimisticPessimistic = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowHistory = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowForecast = New DevExpress.XtraEditors.CheckEdit
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.HighlightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveHighlightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.CommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PostLoadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPriceLists, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.pnlChartTop.SuspendLayout()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplineSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SeriesLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplineSeriesView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SeriesLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SplineSeriesView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlChartTabsTop.SuspendLayout()
        CType(Me.ChartViewTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChartViewTabs.SuspendLayout()
        Me.pnlChartShowOptions.SuspendLayout()
        CType(Me.cboChartMeasure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOptimisticPessimistic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowForecast.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCollection1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.lblStatus, Me.cboPriceLists, Me.btnExcelLikeCustomizationForm, Me.btnWizard, Me.btnStickyNote, Me.btnBestFitPivotGrid, Me.btnCopyImage, Me.btnChartOptions, Me.BarMenuChartPalette, Me.btnChartTypes, Me.btnBar, Me.btnStackedBar, Me.btnFullStackedBar, Me.btnPie, Me.btnDoughnut, Me.btnPoint, Me.btnLine, Me.btnStepLine, Me.btnSpline, Me.btnArea, Me.btnSplineArea, Me.btnPie3D, Me.btnDoughnut3D, Me.btnLine3D, Me.btnStepLine3D, Me.btnArea3D, Me.btnSpline3D, Me.BarSubItem1, Me.tbChartTransparency, Me.btnAddDecimals, Me.btnSubtractDecimals, Me.btnViewOptions, Me.btnShowTotalsFar, Me.btnShowTotalsNear, Me.btnDataItemsInColumnArea, Me.btnDataItemsInRowArea, Me.btnShowColumnGrandTotals, Me.btnShowColumnTotals, Me.btnShowRowGrandTotals, Me.btnShowRowTotals, Me.BarSubItem2, Me.BarSubItem3, Me.btnShowAllHeaders, Me.btnHideAllHeaders, Me.btnShowColumnHeaders, Me.btnShowRowHeaders, Me.btnShowDataHeaders, Me.btnShowFilterHeaders, Me.btnShowHorizontalLines, Me.btnShowVerticalLines, Me.btnShowTotalsFarB, Me.btnShowTotalsNearB, Me.btnDataItemsInColumnAreaB, Me.btnDataItemsInRowAreaB, Me.btnRemoveFilters, Me.BarSubItem4, Me.btnExportToExcel, Me.btnExportToText, Me.btnExportToPDF, Me.btnExportToHTML, Me.btnExportToXML, Me.btnHideChart, Me.pg, Me.lblSummation, Me.chkCustomPainting, Me.chkCustomCalcs, Me.cboCustomers, Me.btnRefreshAll})
        Me.BarManager1.LargeImages = Me.ImageCollection1
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 100
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemTextEdit3, Me.RepositoryItemProgressBar1, Me.repPriceLists, Me.RepositoryItemTrackBar1, Me.RepositoryItemTextEdit4, Me.RepositoryItemProgressBar2, Me.repCustomers})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar2
        '
        Me.Bar2.BarItemHorzIndent = 2
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnWizard), New DevExpress.XtraBars.LinkPersistInfo(Me.btnViewOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRemoveFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCopyImage), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExcelLikeCustomizationForm), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddDecimals, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubtractDecimals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBestFitPivotGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.btnChartTypes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMenuChartPalette), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnHideChart), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRefreshAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnChartOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStickyNote), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.cboCustomers, "", True, True, True, 158), New DevExpress.XtraBars.LinkPersistInfo(Me.cboPriceLists, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'btnWizard
        '
        Me.btnWizard.Caption = "Wizard"
        Me.btnWizard.Id = 8
        Me.btnWizard.ImageIndex = 24
        Me.btnWizard.Name = "btnWizard"
        ToolTipTitleItem3.Text = "Definition Wizard"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Click here to view or modify the definition for this forecast"
        SuperToolTip1.Items.Add(ToolTipTitleItem3)
        SuperToolTip1.Items.Add(ToolTipItem3)
        Me.btnWizard.SuperTip = SuperToolTip1
        '
        'btnViewOptions
        '
        Me.btnViewOptions.Caption = "Options"
        Me.btnViewOptions.Id = 37
        Me.btnViewOptions.ImageIndex = 2
        Me.btnViewOptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnGrandTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowRowGrandTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowRowTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowAllHeaders, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnHideAllHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowColumnHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowRowHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowDataHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowFilterHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowHorizontalLines, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowVerticalLines), New DevExpress.XtraBars.LinkPersistInfo(Me.chkCustomPainting, True), New DevExpress.XtraBars.LinkPersistInfo(Me.chkCustomCalcs)})
        Me.btnViewOptions.Name = "btnViewOptions"
        Me.btnViewOptions.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem30.Text = "Grid Options"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Turn on / off different grid options"
        SuperToolTip21.Items.Add(ToolTipTitleItem30)
        SuperToolTip21.Items.Add(ToolTipItem30)
        Me.btnViewOptions.SuperTip = SuperToolTip21
        '
        'btnShowColumnGrandTotals
        '
        Me.btnShowColumnGrandTotals.Caption = "Show Row Grand Totals"
        Me.btnShowColumnGrandTotals.Id = 60
        Me.btnShowColumnGrandTotals.Name = "btnShowColumnGrandTotals"
        '
        'btnShowColumnTotals
        '
        Me.btnShowColumnTotals.Caption = "Show Row Totals"
        Me.btnShowColumnTotals.Id = 61
        Me.btnShowColumnTotals.Name = "btnShowColumnTotals"
        '
        'btnShowRowGrandTotals
        '
        Me.btnShowRowGrandTotals.Caption = "Show Column Grand Totals"
        Me.btnShowRowGrandTotals.Id = 62
        Me.btnShowRowGrandTotals.Name = "btnShowRowGrandTotals"
        '
        'btnShowRowTotals
        '
        Me.btnShowRowTotals.Caption = "Show Column Totals"
        Me.btnShowRowTotals.Id = 63
        Me.btnShowRowTotals.Name = "btnShowRowTotals"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Totals Location"
        Me.BarSubItem2.Id = 64
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowTotalsFarB), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowTotalsNearB)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'btnShowTotalsFarB
        '
        Me.btnShowTotalsFarB.Caption = "Far"
        Me.btnShowTotalsFarB.Id = 76
        Me.btnShowTotalsFarB.Name = "btnShowTotalsFarB"
        '
        'btnShowTotalsNearB
        '
        Me.btnShowTotalsNearB.Caption = "Near"
        Me.btnShowTotalsNearB.Id = 77
        Me.btnShowTotalsNearB.Name = "btnShowTotalsNearB"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Data Items Location"
        Me.BarSubItem3.Id = 65
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnDataItemsInColumnAreaB), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDataItemsInRowAreaB)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'btnDataItemsInColumnAreaB
        '
        Me.btnDataItemsInColumnAreaB.Caption = "Column Area"
        Me.btnDataItemsInColumnAreaB.Id = 78
        Me.btnDataItemsInColumnAreaB.Name = "btnDataItemsInColumnAreaB"
        '
        'btnDataItemsInRowAreaB
        '
        Me.btnDataItemsInRowAreaB.Caption = "Row Area"
        Me.btnDataItemsInRowAreaB.Id = 79
        Me.btnDataItemsInRowAreaB.Name = "btnDataItemsInRowAreaB"
        '
        'btnShowAllHeaders
        '
        Me.btnShowAllHeaders.Caption = "Show All Headers"
        Me.btnShowAllHeaders.Id = 68
        Me.btnShowAllHeaders.Name = "btnShowAllHeaders"
        '
        'btnHideAllHeaders
        '
        Me.btnHideAllHeaders.Caption = "Hide All Headers"
        Me.btnHideAllHeaders.Id = 69
        Me.btnHideAllHeaders.Name = "btnHideAllHeaders"
        '
        'btnShowColumnHeaders
        '
        Me.btnShowColumnHeaders.Caption = "Show Column Headers"
        Me.btnShowColumnHeaders.Id = 70
        Me.btnShowColumnHeaders.Name = "btnShowColumnHeaders"
        '
        'btnShowRowHeaders
        '
        Me.btnShowRowHeaders.Caption = "Show Row Headers"
        Me.btnShowRowHeaders.Id = 71
        Me.btnShowRowHeaders.Name = "btnShowRowHeaders"
        '
        'btnShowDataHeaders
        '
        Me.btnShowDataHeaders.Caption = "Show Data Headers"
        Me.btnShowDataHeaders.Id = 72
        Me.btnShowDataHeaders.Name = "btnShowDataHeaders"
        '
        'btnShowFilterHeaders
        '
        Me.btnShowFilterHeaders.Caption = "Show Filter Headers"
        Me.btnShowFilterHeaders.Id = 73
        Me.btnShowFilterHeaders.Name = "btnShowFilterHeaders"
        '
        'btnShowHorizontalLines
        '
        Me.btnShowHorizontalLines.Caption = "Show Horizontal Lines"
        Me.btnShowHorizontalLines.Id = 74
        Me.btnShowHorizontalLines.Name = "btnShowHorizontalLines"
        '
        'btnShowVerticalLines
        '
        Me.btnShowVerticalLines.Caption = "Show Vertical Lines"
        Me.btnShowVerticalLines.Id = 75
        Me.btnShowVerticalLines.Name = "btnShowVerticalLines"
        '
        'chkCustomPainting
        '
        Me.chkCustomPainting.Caption = "Custom Painting"
        Me.chkCustomPainting.Checked = True
        Me.chkCustomPainting.Id = 96
        Me.chkCustomPainting.Name = "chkCustomPainting"
        '
        'chkCustomCalcs
        '
        Me.chkCustomCalcs.Caption = "Custom Calculations"
        Me.chkCustomCalcs.Checked = True
        Me.chkCustomCalcs.Id = 97
        Me.chkCustomCalcs.Name = "chkCustomCalcs"
        '
        'btnRemoveFilters
        '
        Me.btnRemoveFilters.Caption = "Remove All Filters"
        Me.btnRemoveFilters.Id = 80
        Me.btnRemoveFilters.ImageIndex = 23
        Me.btnRemoveFilters.Name = "btnRemoveFilters"
        ToolTipTitleItem1.Text = "Clear all Filters"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Removes all filters from the current view"
        SuperToolTip1_1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1_1.Items.Add(ToolTipItem1)
        Me.btnRemoveFilters.SuperTip = SuperToolTip1_1
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Export"
        Me.BarSubItem4.Id = 81
        Me.BarSubItem4.ImageIndex = 4
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToText), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToHTML), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportToXML)})
        Me.BarSubItem4.Name = "BarSubItem4"
        Me.BarSubItem4.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem2.Text = "Export"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Export the data to Excel, Text and other formats"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.BarSubItem4.SuperTip = SuperToolTip2
        '
        'btnExportToExcel
        '
        Me.btnExportToExcel.Caption = "Excel"
        Me.btnExportToExcel.Id = 82
        Me.btnExportToExcel.Name = "btnExportToExcel"
        '
        'btnExportToText
        '
        Me.btnExportToText.Caption = "Text"
        Me.btnExportToText.Id = 83
        Me.btnExportToText.Name = "btnExportToText"
        '
        'btnExportToPDF
        '
        Me.btnExportToPDF.Caption = "PDF"
        Me.btnExportToPDF.Id = 84
        Me.btnExportToPDF.Name = "btnExportToPDF"
        '
        'btnExportToHTML
        '
        Me.btnExportToHTML.Caption = "HTML"
        Me.btnExportToHTML.Id = 85
        Me.btnExportToHTML.Name = "btnExportToHTML"
        '
        'btnExportToXML
        '
        Me.btnExportToXML.Caption = "XML"
        Me.btnExportToXML.Id = 86
        Me.btnExportToXML.Name = "btnExportToXML"
        '
        'btnCopyImage
        '
        Me.btnCopyImage.Caption = "Copy"
        Me.btnCopyImage.Id = 11
        Me.btnCopyImage.ImageIndex = 7
        Me.btnCopyImage.Name = "btnCopyImage"
        ToolTipTitleItem4.Text = "Copy Image"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Copies the image of different screen components to the clipboard"
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        SuperToolTip3.Items.Add(ToolTipItem4)
        Me.btnCopyImage.SuperTip = SuperToolTip3
        '
        'btnExcelLikeCustomizationForm
        '
        Me.btnExcelLikeCustomizationForm.Caption = "Customize"
        Me.btnExcelLikeCustomizationForm.Id = 7
        Me.btnExcelLikeCustomizationForm.ImageIndex = 22
        Me.btnExcelLikeCustomizationForm.LargeImageIndex = 22
        Me.btnExcelLikeCustomizationForm.Name = "btnExcelLikeCustomizationForm"
        ToolTipTitleItem5.Text = "Layout"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Pivot layout dialog"
        SuperToolTip4.Items.Add(ToolTipTitleItem5)
        SuperToolTip4.Items.Add(ToolTipItem5)
        Me.btnExcelLikeCustomizationForm.SuperTip = SuperToolTip4
        '
        'btnAddDecimals
        '
        Me.btnAddDecimals.Caption = "Add Decimals"
        Me.btnAddDecimals.Id = 35
        Me.btnAddDecimals.ImageIndex = 17
        Me.btnAddDecimals.Name = "btnAddDecimals"
        ToolTipTitleItem6.Text = "Add Decimals"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Click here to add a decimal place to the current column"
        SuperToolTip5.Items.Add(ToolTipTitleItem6)
        SuperToolTip5.Items.Add(ToolTipItem6)
        Me.btnAddDecimals.SuperTip = SuperToolTip5
        '
        'btnSubtractDecimals
        '
        Me.btnSubtractDecimals.Caption = "Subtract Decimals"
        Me.btnSubtractDecimals.Id = 36
        Me.btnSubtractDecimals.ImageIndex = 16
        Me.btnSubtractDecimals.Name = "btnSubtractDecimals"
        ToolTipTitleItem7.Text = "Remove Decimals"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Click here to remove a decimal place to the current column"
        SuperToolTip6.Items.Add(ToolTipTitleItem7)
        SuperToolTip6.Items.Add(ToolTipItem7)
        Me.btnSubtractDecimals.SuperTip = SuperToolTip6
        '
        'btnBestFitPivotGrid
        '
        Me.btnBestFitPivotGrid.Caption = "Best Fit"
        Me.btnBestFitPivotGrid.Id = 10
        Me.btnBestFitPivotGrid.ImageIndex = 12
        Me.btnBestFitPivotGrid.Name = "btnBestFitPivotGrid"
        ToolTipTitleItem8.Text = "Best Fit All Columns"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Click here to ""Best Fit"" all columns in the grid"
        SuperToolTip7.Items.Add(ToolTipTitleItem8)
        SuperToolTip7.Items.Add(ToolTipItem8)
        Me.btnBestFitPivotGrid.SuperTip = SuperToolTip7
        '
        'btnChartTypes
        '
        Me.btnChartTypes.Caption = "Chart Types"
        Me.btnChartTypes.Id = 15
        Me.btnChartTypes.ImageIndex = 5
        Me.btnChartTypes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStackedBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFullStackedBar), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPie), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDoughnut), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStepLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpline), New DevExpress.XtraBars.LinkPersistInfo(Me.btnArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSplineArea), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPie3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDoughnut3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStepLine3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnArea3D), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpline3D)})
        Me.btnChartTypes.Name = "btnChartTypes"
        Me.btnChartTypes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem9.Text = "Chart Types"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Drop down list to choose different chart types"
        SuperToolTip8.Items.Add(ToolTipTitleItem9)
        SuperToolTip8.Items.Add(ToolTipItem9)
        Me.btnChartTypes.SuperTip = SuperToolTip8
        '
        'btnBar
        '
        Me.btnBar.Caption = "Bar"
        Me.btnBar.Id = 16
        Me.btnBar.Name = "btnBar"
        '
        'btnStackedBar
        '
        Me.btnStackedBar.Caption = "Stacked Bar"
        Me.btnStackedBar.Id = 17
        Me.btnStackedBar.Name = "btnStackedBar"
        '
        'btnFullStackedBar
        '
        Me.btnFullStackedBar.Caption = "Full Stacked Bar"
        Me.btnFullStackedBar.Id = 18
        Me.btnFullStackedBar.Name = "btnFullStackedBar"
        '
        'btnPie
        '
        Me.btnPie.Caption = "Pie"
        Me.btnPie.Id = 19
        Me.btnPie.Name = "btnPie"
        '
        'btnDoughnut
        '
        Me.btnDoughnut.Caption = "Doughnut"
        Me.btnDoughnut.Id = 20
        Me.btnDoughnut.Name = "btnDoughnut"
        '
        'btnPoint
        '
        Me.btnPoint.Caption = "Point"
        Me.btnPoint.Id = 21
        Me.btnPoint.Name = "btnPoint"
        '
        'btnLine
        '
        Me.btnLine.Caption = "Line"
        Me.btnLine.Id = 22
        Me.btnLine.Name = "btnLine"
        '
        'btnStepLine
        '
        Me.btnStepLine.Caption = "Step Line"
        Me.btnStepLine.Id = 23
        Me.btnStepLine.Name = "btnStepLine"
        '
        'btnSpline
        '
        Me.btnSpline.Caption = "Spline"
        Me.btnSpline.Id = 24
        Me.btnSpline.Name = "btnSpline"
        '
        'btnArea
        '
        Me.btnArea.Caption = "Area"
        Me.btnArea.Id = 25
        Me.btnArea.Name = "btnArea"
        '
        'btnSplineArea
        '
        Me.btnSplineArea.Caption = "Spline Area"
        Me.btnSplineArea.Id = 26
        Me.btnSplineArea.Name = "btnSplineArea"
        '
        'btnPie3D
        '
        Me.btnPie3D.Caption = "Pie 3D"
        Me.btnPie3D.Id = 27
        Me.btnPie3D.Name = "btnPie3D"
        '
        'btnDoughnut3D
        '
        Me.btnDoughnut3D.Caption = "Doughnut 3D"
        Me.btnDoughnut3D.Id = 28
        Me.btnDoughnut3D.Name = "btnDoughnut3D"
        '
        'btnLine3D
        '
        Me.btnLine3D.Caption = "Line 3D"
        Me.btnLine3D.Id = 29
        Me.btnLine3D.Name = "btnLine3D"
        '
        'btnStepLine3D
        '
        Me.btnStepLine3D.Caption = "Step Line 3D"
        Me.btnStepLine3D.Id = 30
        Me.btnStepLine3D.Name = "btnStepLine3D"
        '
        'btnArea3D
        '
        Me.btnArea3D.Caption = "Area 3D"
        Me.btnArea3D.Id = 31
        Me.btnArea3D.Name = "btnArea3D"
        '
        'btnSpline3D
        '
        Me.btnSpline3D.Caption = "Spline 3D"
        Me.btnSpline3D.Id = 32
        Me.btnSpline3D.Name = "btnSpline3D"
        '
        'BarMenuChartPalette
        '
        Me.BarMenuChartPalette.Caption = "Chart Palette"
        Me.BarMenuChartPalette.Id = 14
        Me.BarMenuChartPalette.ImageIndex = 6
        Me.BarMenuChartPalette.LargeImageIndex = 6
        Me.BarMenuChartPalette.Name = "BarMenuChartPalette"
        Me.BarMenuChartPalette.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem28.Text = "Chart Color Skins"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Select the Chart Color Skin to apply to the chart"
        SuperToolTip19.Items.Add(ToolTipTitleItem28)
        SuperToolTip19.Items.Add(ToolTipItem28)
        Me.BarMenuChartPalette.SuperTip = SuperToolTip19
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Chart Transparency"
        Me.BarSubItem1.Id = 33
        Me.BarSubItem1.ImageIndex = 9
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbChartTransparency)})
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        ToolTipTitleItem29.Text = "Chart Transparency"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Move the slider to change the transparency levels of the chart"
        SuperToolTip20.Items.Add(ToolTipTitleItem29)
        SuperToolTip20.Items.Add(ToolTipItem29)
        Me.BarSubItem1.SuperTip = SuperToolTip20
        '
        'tbChartTransparency
        '
        Me.tbChartTransparency.Edit = Me.RepositoryItemTrackBar1
        Me.tbChartTransparency.EditHeight = 50
        Me.tbChartTransparency.Id = 34
        Me.tbChartTransparency.Name = "tbChartTransparency"
        Me.tbChartTransparency.Width = 150
        '
        'RepositoryItemTrackBar1
        '
        Me.RepositoryItemTrackBar1.AutoSize = False
        Me.RepositoryItemTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemTrackBar1.LargeChange = 15
        Me.RepositoryItemTrackBar1.Maximum = 255
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        Me.RepositoryItemTrackBar1.SmallChange = 10
        Me.RepositoryItemTrackBar1.TickFrequency = 15
        Me.RepositoryItemTrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'btnHideChart
        '
        Me.btnHideChart.Caption = "HideShowChart"
        Me.btnHideChart.Id = 89
        Me.btnHideChart.ImageIndex = 25
        Me.btnHideChart.Name = "btnHideChart"
        ToolTipTitleItem32.Text = "Hide Chart"
        ToolTipItem32.LeftIndent = 6
        ToolTipItem32.Text = "Toggle button to Hide or Show the chart"
        SuperToolTip23.Items.Add(ToolTipTitleItem32)
        SuperToolTip23.Items.Add(ToolTipItem32)
        Me.btnHideChart.SuperTip = SuperToolTip23
        '
        'btnRefreshAll
        '
        Me.btnRefreshAll.Caption = "Refresh All"
        Me.btnRefreshAll.Id = 99
        Me.btnRefreshAll.ImageIndex = 27
        Me.btnRefreshAll.Name = "btnRefreshAll"
        ToolTipTitleItem31.Text = "Refresh All"
        ToolTipItem31.LeftIndent = 6
        ToolTipItem31.Text = "Refreshes the current dataset and re-calculates the data based on the current pri" & _
            "ce list selection"
        SuperToolTip22.Items.Add(ToolTipTitleItem31)
        SuperToolTip22.Items.Add(ToolTipItem31)
        Me.btnRefreshAll.SuperTip = SuperToolTip22
        '
        'btnChartOptions
        '
        Me.btnChartOptions.Caption = "Options"
        Me.btnChartOptions.Id = 12
        Me.btnChartOptions.ImageIndex = 8
        Me.btnChartOptions.Name = "btnChartOptions"
        ToolTipTitleItem27.Text = "General Options"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "This screen will allow you to change options with the chart, titles and the grid " & _
            "to customize the screen the way you would like to see it."
        SuperToolTip18.Items.Add(ToolTipTitleItem27)
        SuperToolTip18.Items.Add(ToolTipItem27)
        Me.btnChartOptions.SuperTip = SuperToolTip18
        '
        'btnStickyNote
        '
        Me.btnStickyNote.Caption = "Sticky Note"
        Me.btnStickyNote.Id = 9
        Me.btnStickyNote.ImageIndex = 10
        Me.btnStickyNote.Name = "btnStickyNote"
        ToolTipTitleItem33.Text = "Sticky Note"
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Add a sticky note to this screen.  Note:  Anyone who opens this window will see t" & _
            "he Sticky Note."
        SuperToolTip24.Items.Add(ToolTipTitleItem33)
        SuperToolTip24.Items.Add(ToolTipItem33)
        Me.btnStickyNote.SuperTip = SuperToolTip24
        '
        'cboCustomers
        '
        Me.cboCustomers.Caption = "Customer: "
        Me.cboCustomers.Edit = Me.repCustomers
        Me.cboCustomers.Id = 98
        Me.cboCustomers.Name = "cboCustomers"
        Me.cboCustomers.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'repCustomers
        '
        Me.repCustomers.AutoHeight = False
        Me.repCustomers.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repCustomers.Name = "repCustomers"
        Me.repCustomers.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'cboPriceLists
        '
        Me.cboPriceLists.Caption = "Price List"
        Me.cboPriceLists.Edit = Me.repPriceLists
        Me.cboPriceLists.Id = 6
        Me.cboPriceLists.Name = "cboPriceLists"
        Me.cboPriceLists.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.cboPriceLists.Width = 160
        '
        'repPriceLists
        '
        Me.repPriceLists.AutoHeight = False
        Me.repPriceLists.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repPriceLists.Name = "repPriceLists"
        Me.repPriceLists.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.pg, True), New DevExpress.XtraBars.LinkPersistInfo(Me.lblSummation)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'lblStatus
        '
        Me.lblStatus.Caption = "{lblStatus}"
        Me.lblStatus.Id = 1
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'pg
        '
        Me.pg.Caption = "pg"
        Me.pg.Edit = Me.RepositoryItemProgressBar2
        Me.pg.EditHeight = 20
        Me.pg.Id = 92
        Me.pg.Name = "pg"
        Me.pg.Width = 250
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        '
        'lblSummation
        '
        Me.lblSummation.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.lblSummation.Caption = "lblSummation"
        Me.lblSummation.Id = 94
        Me.lblSummation.Name = "lblSummation"
        Me.lblSummation.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(22, "ExcelLikeCustomizationForm2.gif")
        Me.ImageCollection1.Images.SetKeyName(23, "RemoveFilterIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(24, "WizardIcon24.gif")
        Me.ImageCollection1.Images.SetKeyName(25, "HideChart24.gif")
        Me.ImageCollection1.Images.SetKeyName(26, "ShowChart24.gif")
        Me.ImageCollection1.Images.SetKeyName(27, "refresh_24.gif")
        '
        'btnShowTotalsFar
        '
        Me.btnShowTotalsFar.Caption = "Far"
        Me.btnShowTotalsFar.Id = 44
        Me.btnShowTotalsFar.Name = "btnShowTotalsFar"
        '
        'btnShowTotalsNear
        '
        Me.btnShowTotalsNear.Caption = "Near"
        Me.btnShowTotalsNear.Id = 45
        Me.btnShowTotalsNear.Name = "btnShowTotalsNear"
        '
        'btnDataItemsInColumnArea
        '
        Me.btnDataItemsInColumnArea.Caption = "Column Area"
        Me.btnDataItemsInColumnArea.Id = 47
        Me.btnDataItemsInColumnArea.Name = "btnDataItemsInColumnArea"
        '
        'btnDataItemsInRowArea
        '
        Me.btnDataItemsInRowArea.Caption = "Row Area"
        Me.btnDataItemsInRowArea.Id = 48
        Me.btnDataItemsInRowArea.Name = "btnDataItemsInRowArea"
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
        'RepositoryItemTextEdit3
        '
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'RepositoryItemTextEdit4
        '
        Me.RepositoryItemTextEdit4.AutoHeight = False
        Me.RepositoryItemTextEdit4.Name = "RepositoryItemTextEdit4"
        '
        'pnlBottom
        '
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 271)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1074, 371)
        Me.pnlBottom.TabIndex = 4
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlChartTop)
        Me.pnlTop.Controls.Add(Me.pnlChartTabsTop)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 34)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1074, 231)
        Me.pnlTop.TabIndex = 6
        '
        'pnlChartTop
        '
        Me.pnlChartTop.Controls.Add(Me.Chart)
        Me.pnlChartTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChartTop.Location = New System.Drawing.Point(0, 21)
        Me.pnlChartTop.Name = "pnlChartTop"
        Me.pnlChartTop.Size = New System.Drawing.Size(1074, 210)
        Me.pnlChartTop.TabIndex = 1
        '
        'Chart
        '
        XyDiagram1.AxisX.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisX.Range.SideMarginsEnabled = True
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisY.Range.SideMarginsEnabled = True
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.Chart.Diagram = XyDiagram1
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Location = New System.Drawing.Point(0, 0)
        Me.Chart.Name = "Chart"
        SeriesLabel1.LineVisible = True
        Series2.Label = SeriesLabel1
        Series2.Name = "Series 1"
        Series2.View = SplineSeriesView1
        SeriesLabel2.LineVisible = True
        Series1.Label = SeriesLabel2
        Series1.Name = "Series 2"
        Series1.View = SplineSeriesView2
        Me.Chart.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series2, Series1}
        SeriesLabel3.LineVisible = True
        Me.Chart.SeriesTemplate.Label = SeriesLabel3
        Me.Chart.SeriesTemplate.View = SplineSeriesView3
        Me.Chart.Size = New System.Drawing.Size(1074, 210)
        Me.Chart.TabIndex = 0
        '
        'pnlChartTabsTop
        '
        Me.pnlChartTabsTop.Controls.Add(Me.ChartViewTabs)
        Me.pnlChartTabsTop.Controls.Add(Me.pnlChartShowOptions)
        Me.pnlChartTabsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChartTabsTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlChartTabsTop.Name = "pnlChartTabsTop"
        Me.pnlChartTabsTop.Size = New System.Drawing.Size(1074, 21)
        Me.pnlChartTabsTop.TabIndex = 0
        '
        'ChartViewTabs
        '
        Me.ChartViewTabs.AllowDrop = True
        Me.ChartViewTabs.ClosePageButtonShowMode = CType(3, DevExpress.XtraTab.ClosePageButtonShowMode)
        Me.ChartViewTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartViewTabs.Location = New System.Drawing.Point(0, 0)
        Me.ChartViewTabs.MultiLine = DevExpress.Utils.DefaultBoolean.[False]
        Me.ChartViewTabs.Name = "ChartViewTabs"
        Me.ChartViewTabs.SelectedTabPage = Me.tpMixedSeries
        Me.ChartViewTabs.Size = New System.Drawing.Size(637, 21)
        Me.ChartViewTabs.TabIndex = 2
        Me.ChartViewTabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpMixedSeries, Me.tpTrend, Me.tpYearOverYear, Me.tpDynamic})
        '
        'tpMixedSeries
        '
        Me.tpMixedSeries.Name = "tpMixedSeries"
        Me.tpMixedSeries.Size = New System.Drawing.Size(633, 0)
        Me.tpMixedSeries.Text = "Mixed Series"
        '
        'tpTrend
        '
        Me.tpTrend.Name = "tpTrend"
        Me.tpTrend.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.tpTrend.Size = New System.Drawing.Size(633, 0)
        Me.tpTrend.Text = "Trend"
        '
        'tpYearOverYear
        '
        Me.tpYearOverYear.Name = "tpYearOverYear"
        Me.tpYearOverYear.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.tpYearOverYear.Size = New System.Drawing.Size(633, 0)
        Me.tpYearOverYear.Text = "Year over Year"
        '
        'tpDynamic
        '
        Me.tpDynamic.Name = "tpDynamic"
        Me.tpDynamic.Size = New System.Drawing.Size(633, 0)
        Me.tpDynamic.Text = "Dynamic"
        '
        'pnlChartShowOptions
        '
        Me.pnlChartShowOptions.Controls.Add(Me.Label1)
        Me.pnlChartShowOptions.Controls.Add(Me.cboChartMeasure)
        Me.pnlChartShowOptions.Controls.Add(Me.chkShowOptimisticPessimistic)
        Me.pnlChartShowOptions.Controls.Add(Me.chkShowHistory)
        Me.pnlChartShowOptions.Controls.Add(Me.chkShowForecast)
        Me.pnlChartShowOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlChartShowOptions.Location = New System.Drawing.Point(637, 0)
        Me.pnlChartShowOptions.Name = "pnlChartShowOptions"
        Me.pnlChartShowOptions.Size = New System.Drawing.Size(437, 21)
        Me.pnlChartShowOptions.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Show:"
        '
        'cboChartMeasure
        '
        Me.cboChartMeasure.EditValue = "Units"
        Me.cboChartMeasure.Location = New System.Drawing.Point(335, 1)
        Me.cboChartMeasure.MenuManager = Me.BarManager1
        Me.cboChartMeasure.Name = "cboChartMeasure"
        Me.cboChartMeasure.Properties.Appearance.Options.UseTextOptions = True
        Me.cboChartMeasure.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cboChartMeasure.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboChartMeasure.Properties.ImmediatePopup = True
        Me.cboChartMeasure.Properties.Items.AddRange(New Object() {"Units", "Dollars", "Margin $", "Margin %"})
        Me.cboChartMeasure.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboChartMeasure.Size = New System.Drawing.Size(88, 20)
        Me.cboChartMeasure.TabIndex = 3
        '
        'chkShowOptimisticPessimistic
        '
        Me.chkShowOptimisticPessimistic.EditValue = True
        Me.chkShowOptimisticPessimistic.Location = New System.Drawing.Point(192, 2)
        Me.chkShowOptimisticPessimistic.MenuManager = Me.BarManager1
        Me.chkShowOptimisticPessimistic.Name = "chkShowOptimisticPessimistic"
        Me.chkShowOptimisticPessimistic.Properties.Caption = "Optimistic / Pessimistic"
        Me.chkShowOptimisticPessimistic.Size = New System.Drawing.Size(142, 18)
        Me.chkShowOptimisticPessimistic.TabIndex = 2
        '
        'chkShowHistory
        '
        Me.chkShowHistory.EditValue = True
        Me.chkShowHistory.Location = New System.Drawing.Point(126, 2)
        Me.chkShowHistory.MenuManager = Me.BarManager1
        Me.chkShowHistory.Name = "chkShowHistory"
        Me.chkShowHistory.Properties.Caption = "History"
        Me.chkShowHistory.Size = New System.Drawing.Size(64, 18)
        Me.chkShowHistory.TabIndex = 1
        '
        'chkShowForecast
        '
        Me.chkShowForecast.EditValue = True
        Me.chkShowForecast.Location = New System.Drawing.Point(50, 2)
        Me.chkShowForecast.MenuManager = Me.BarManager1
        Me.chkShowForecast.Name = "chkShowForecast"
        Me.chkShowForecast.Properties.Caption = "Forecast"
        Me.chkShowForecast.Size = New System.Drawing.Size(75, 18)
        Me.chkShowForecast.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.ToolStripMenuItem1, Me.HighlightToolStripMenuItem, Me.RemoveHighlightToolStripMenuItem, Me.ToolStripMenuItem3, Me.CommentToolStripMenuItem, Me.CopyToClipboardToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(172, 148)
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(168, 6)
        '
        'HighlightToolStripMenuItem
        '
        Me.HighlightToolStripMenuItem.Name = "HighlightToolStripMenuItem"
        Me.HighlightToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.HighlightToolStripMenuItem.Text = "Highlight"
        '
        'RemoveHighlightToolStripMenuItem
        '
        Me.RemoveHighlightToolStripMenuItem.Name = "RemoveHighlightToolStripMenuItem"
        Me.RemoveHighlightToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.RemoveHighlightToolStripMenuItem.Text = "Remove Highlight"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(168, 6)
        '
        'CommentToolStripMenuItem
        '
        Me.CommentToolStripMenuItem.Name = "CommentToolStripMenuItem"
        Me.CommentToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CommentToolStripMenuItem.Text = "Comment"
        '
        'PostLoadTimer
        '
        Me.PostLoadTimer.Interval = 300
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 265)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(1074, 6)
        Me.SplitterControl1.TabIndex = 7
        Me.SplitterControl1.TabStop = False
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to Clipboard"
        '
        'ForecastDocumentUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1074, 668)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ForecastDocumentUI"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Forecast"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPriceLists, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlChartTop.ResumeLayout(False)
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplineSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SeriesLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplineSeriesView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SeriesLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SplineSeriesView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlChartTabsTop.ResumeLayout(False)
        CType(Me.ChartViewTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChartViewTabs.ResumeLayout(False)
        Me.pnlChartShowOptions.ResumeLayout(False)
        Me.pnlChartShowOptions.PerformLayout()
        CType(Me.cboChartMeasure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOptimisticPessimistic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowForecast.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
