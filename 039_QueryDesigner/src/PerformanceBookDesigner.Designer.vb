Partial Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PerformanceBookDesigner))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem20 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem21 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.pToolbar = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnBookProperties = New System.Windows.Forms.ToolStripButton
        Me.btnReportProperties = New System.Windows.Forms.ToolStripButton
        Me.btnDataFormats = New System.Windows.Forms.ToolStripButton
        Me.btnDefineReportColors = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnAddTab = New System.Windows.Forms.ToolStripButton
        Me.btnDeleteTab = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnAddReport = New System.Windows.Forms.ToolStripButton
        Me.btnDeleteReport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnRefreshAll = New System.Windows.Forms.ToolStripButton
        Me.btnWebPreview = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnRoles = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnBookFilters = New System.Windows.Forms.ToolStripButton
        Me.btnCurrentBookFilter = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.RunAsUserDropDown = New System.Windows.Forms.ToolStripDropDownButton
        Me.pTabs = New System.Windows.Forms.Panel
        Me.tabsLeft = New DevExpress.XtraTab.XtraTabControl
        Me.TabsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddTab = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuMoveTabLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMoveTabRight = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRenameTab = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeleteThisTab = New System.Windows.Forms.ToolStripMenuItem
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPage5 = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPage4 = New DevExpress.XtraTab.XtraTabPage
        Me.tabsRight = New DevExpress.XtraTab.XtraTabControl
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPage6 = New DevExpress.XtraTab.XtraTabPage
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PbDesignerPanel = New CyroVia.CustomControls.DesignerPanel
        Me.lstReports = New DevExpress.XtraEditors.ListBoxControl
        Me.ReportsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddReport2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuMoveReportUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMoveReportDown = New System.Windows.Forms.ToolStripMenuItem
        Me.btnClearPageFilterList = New DevExpress.XtraEditors.SimpleButton
        Me.PageFilterList = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnConfigDropDown = New DevExpress.XtraEditors.SimpleButton
        Me.lblCurrentReport = New System.Windows.Forms.Label
        Me.pTopLeft = New System.Windows.Forms.Panel
        Me.pBottomRight = New System.Windows.Forms.Panel
        Me.pTopRight = New System.Windows.Forms.Panel
        Me.pBottomLeft = New System.Windows.Forms.Panel
        Me.buffer = New System.Windows.Forms.Label
        Me.pBottom = New System.Windows.Forms.Panel
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.lblPieChart = New System.Windows.Forms.Label
        Me.lblBarChart = New System.Windows.Forms.Label
        Me.lblLineChart = New System.Windows.Forms.Label
        Me.lblDataGrid = New System.Windows.Forms.Label
        Me.pToolbarLeft = New System.Windows.Forms.Panel
        Me.lblLearnMore = New System.Windows.Forms.Label
        Me.lblLineBar = New System.Windows.Forms.Label
        Me.pToolbarHeader = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pToolbar.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pTabs.SuspendLayout()
        CType(Me.tabsLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabsLeft.SuspendLayout()
        Me.TabsMenu.SuspendLayout()
        CType(Me.tabsRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabsRight.SuspendLayout()
        Me.PbDesignerPanel.SuspendLayout()
        CType(Me.lstReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReportsMenu.SuspendLayout()
        CType(Me.PageFilterList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pToolbarLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'pToolbar
        '
        Me.pToolbar.BackColor = System.Drawing.Color.White
        Me.pToolbar.Controls.Add(Me.ToolStrip1)
        Me.pToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pToolbar.Name = "pToolbar"
        Me.pToolbar.Size = New System.Drawing.Size(1089, 52)
        Me.pToolbar.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBookProperties, Me.btnReportProperties, Me.btnDataFormats, Me.btnDefineReportColors, Me.ToolStripSeparator3, Me.btnAddTab, Me.btnDeleteTab, Me.ToolStripSeparator1, Me.btnAddReport, Me.btnDeleteReport, Me.ToolStripSeparator2, Me.btnRefreshAll, Me.btnWebPreview, Me.ToolStripSeparator5, Me.btnRoles, Me.ToolStripSeparator4, Me.btnBookFilters, Me.btnCurrentBookFilter, Me.ToolStripSeparator6, Me.RunAsUserDropDown})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1089, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnBookProperties
        '
        Me.btnBookProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBookProperties.Image = CType(resources.GetObject("btnBookProperties.Image"), System.Drawing.Image)
        Me.btnBookProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBookProperties.Name = "btnBookProperties"
        Me.btnBookProperties.Size = New System.Drawing.Size(36, 36)
        Me.btnBookProperties.ToolTipText = "Performance Book Properties..."
        '
        'btnReportProperties
        '
        Me.btnReportProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnReportProperties.Image = CType(resources.GetObject("btnReportProperties.Image"), System.Drawing.Image)
        Me.btnReportProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReportProperties.Name = "btnReportProperties"
        Me.btnReportProperties.Size = New System.Drawing.Size(36, 36)
        Me.btnReportProperties.ToolTipText = "Current Report Properties"
        '
        'btnDataFormats
        '
        Me.btnDataFormats.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDataFormats.Image = CType(resources.GetObject("btnDataFormats.Image"), System.Drawing.Image)
        Me.btnDataFormats.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDataFormats.Name = "btnDataFormats"
        Me.btnDataFormats.Size = New System.Drawing.Size(36, 36)
        Me.btnDataFormats.ToolTipText = "Format report data"
        '
        'btnDefineReportColors
        '
        Me.btnDefineReportColors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDefineReportColors.Image = CType(resources.GetObject("btnDefineReportColors.Image"), System.Drawing.Image)
        Me.btnDefineReportColors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDefineReportColors.Name = "btnDefineReportColors"
        Me.btnDefineReportColors.Size = New System.Drawing.Size(36, 36)
        Me.btnDefineReportColors.Text = "Define Colors"
        Me.btnDefineReportColors.ToolTipText = "Define Chart Colors for the current report"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(20, 39)
        '
        'btnAddTab
        '
        Me.btnAddTab.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddTab.Image = CType(resources.GetObject("btnAddTab.Image"), System.Drawing.Image)
        Me.btnAddTab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddTab.Name = "btnAddTab"
        Me.btnAddTab.Size = New System.Drawing.Size(36, 36)
        Me.btnAddTab.Text = "ToolStripButton1"
        Me.btnAddTab.ToolTipText = "Add Tab"
        '
        'btnDeleteTab
        '
        Me.btnDeleteTab.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteTab.Image = CType(resources.GetObject("btnDeleteTab.Image"), System.Drawing.Image)
        Me.btnDeleteTab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteTab.Name = "btnDeleteTab"
        Me.btnDeleteTab.Size = New System.Drawing.Size(36, 36)
        Me.btnDeleteTab.Text = "Remove Tab"
        Me.btnDeleteTab.ToolTipText = "Remove Tab"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(20, 39)
        '
        'btnAddReport
        '
        Me.btnAddReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddReport.Image = CType(resources.GetObject("btnAddReport.Image"), System.Drawing.Image)
        Me.btnAddReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddReport.Name = "btnAddReport"
        Me.btnAddReport.Size = New System.Drawing.Size(36, 36)
        Me.btnAddReport.Text = "Add Report"
        Me.btnAddReport.ToolTipText = "Add Report to current tab"
        '
        'btnDeleteReport
        '
        Me.btnDeleteReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteReport.Image = CType(resources.GetObject("btnDeleteReport.Image"), System.Drawing.Image)
        Me.btnDeleteReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteReport.Name = "btnDeleteReport"
        Me.btnDeleteReport.Size = New System.Drawing.Size(36, 36)
        Me.btnDeleteReport.Text = "Remove Report"
        Me.btnDeleteReport.ToolTipText = "Remove the current report"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(20, 39)
        '
        'btnRefreshAll
        '
        Me.btnRefreshAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRefreshAll.Image = CType(resources.GetObject("btnRefreshAll.Image"), System.Drawing.Image)
        Me.btnRefreshAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshAll.Name = "btnRefreshAll"
        Me.btnRefreshAll.Size = New System.Drawing.Size(36, 36)
        Me.btnRefreshAll.ToolTipText = "Refresh all"
        '
        'btnWebPreview
        '
        Me.btnWebPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnWebPreview.Image = CType(resources.GetObject("btnWebPreview.Image"), System.Drawing.Image)
        Me.btnWebPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnWebPreview.Name = "btnWebPreview"
        Me.btnWebPreview.Size = New System.Drawing.Size(36, 36)
        Me.btnWebPreview.Text = "Preview"
        Me.btnWebPreview.ToolTipText = "Preview on the web..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(20, 39)
        '
        'btnRoles
        '
        Me.btnRoles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRoles.Image = CType(resources.GetObject("btnRoles.Image"), System.Drawing.Image)
        Me.btnRoles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRoles.Name = "btnRoles"
        Me.btnRoles.Size = New System.Drawing.Size(36, 36)
        Me.btnRoles.ToolTipText = "Security role assignment..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(20, 39)
        '
        'btnBookFilters
        '
        Me.btnBookFilters.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBookFilters.Image = CType(resources.GetObject("btnBookFilters.Image"), System.Drawing.Image)
        Me.btnBookFilters.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBookFilters.Name = "btnBookFilters"
        Me.btnBookFilters.Size = New System.Drawing.Size(36, 36)
        Me.btnBookFilters.ToolTipText = "Configure Book Filters..."
        '
        'btnCurrentBookFilter
        '
        Me.btnCurrentBookFilter.Image = CType(resources.GetObject("btnCurrentBookFilter.Image"), System.Drawing.Image)
        Me.btnCurrentBookFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCurrentBookFilter.Name = "btnCurrentBookFilter"
        Me.btnCurrentBookFilter.Size = New System.Drawing.Size(45, 36)
        Me.btnCurrentBookFilter.ToolTipText = "Run queries based on the selected book filter profile"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AutoSize = False
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(20, 39)
        '
        'RunAsUserDropDown
        '
        Me.RunAsUserDropDown.Image = CType(resources.GetObject("RunAsUserDropDown.Image"), System.Drawing.Image)
        Me.RunAsUserDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RunAsUserDropDown.Name = "RunAsUserDropDown"
        Me.RunAsUserDropDown.Size = New System.Drawing.Size(45, 36)
        Me.RunAsUserDropDown.ToolTipText = "Run queries based on selected user's profile"
        '
        'pTabs
        '
        Me.pTabs.BackColor = System.Drawing.Color.White
        Me.pTabs.Controls.Add(Me.tabsLeft)
        Me.pTabs.Controls.Add(Me.tabsRight)
        Me.pTabs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTabs.Location = New System.Drawing.Point(0, 52)
        Me.pTabs.Name = "pTabs"
        Me.pTabs.Size = New System.Drawing.Size(1089, 24)
        Me.pTabs.TabIndex = 2
        '
        'tabsLeft
        '
        Me.tabsLeft.Appearance.BackColor = System.Drawing.Color.White
        Me.tabsLeft.Appearance.Options.UseBackColor = True
        Me.tabsLeft.AppearancePage.Header.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.tabsLeft.AppearancePage.Header.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tabsLeft.AppearancePage.Header.Options.UseBackColor = True
        Me.tabsLeft.AppearancePage.HeaderActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.tabsLeft.AppearancePage.HeaderActive.Options.UseBackColor = True
        Me.tabsLeft.ContextMenuStrip = Me.TabsMenu
        Me.tabsLeft.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[False]
        Me.tabsLeft.Location = New System.Drawing.Point(77, 3)
        Me.tabsLeft.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.tabsLeft.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tabsLeft.Name = "tabsLeft"
        Me.tabsLeft.SelectedTabPage = Me.XtraTabPage2
        Me.tabsLeft.Size = New System.Drawing.Size(358, 21)
        Me.tabsLeft.TabIndex = 1
        Me.tabsLeft.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage5, Me.XtraTabPage2, Me.XtraTabPage3, Me.XtraTabPage4})
        '
        'TabsMenu
        '
        Me.TabsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddTab, Me.mnuAddReport, Me.ToolStripMenuItem2, Me.mnuMoveTabLeft, Me.mnuMoveTabRight, Me.ToolStripMenuItem1, Me.mnuRenameTab, Me.ToolStripMenuItem6, Me.mnuDeleteThisTab})
        Me.TabsMenu.Name = "ContextMenuStrip1"
        Me.TabsMenu.Size = New System.Drawing.Size(161, 154)
        '
        'mnuAddTab
        '
        Me.mnuAddTab.Name = "mnuAddTab"
        Me.mnuAddTab.Size = New System.Drawing.Size(160, 22)
        Me.mnuAddTab.Text = "Add Tab"
        '
        'mnuAddReport
        '
        Me.mnuAddReport.Name = "mnuAddReport"
        Me.mnuAddReport.Size = New System.Drawing.Size(160, 22)
        Me.mnuAddReport.Text = "Add Report"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(157, 6)
        '
        'mnuMoveTabLeft
        '
        Me.mnuMoveTabLeft.Name = "mnuMoveTabLeft"
        Me.mnuMoveTabLeft.Size = New System.Drawing.Size(160, 22)
        Me.mnuMoveTabLeft.Text = "Move Tab Left"
        '
        'mnuMoveTabRight
        '
        Me.mnuMoveTabRight.Name = "mnuMoveTabRight"
        Me.mnuMoveTabRight.Size = New System.Drawing.Size(160, 22)
        Me.mnuMoveTabRight.Text = "Move Tab Right"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(157, 6)
        '
        'mnuRenameTab
        '
        Me.mnuRenameTab.Name = "mnuRenameTab"
        Me.mnuRenameTab.Size = New System.Drawing.Size(160, 22)
        Me.mnuRenameTab.Text = "Rename"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(157, 6)
        '
        'mnuDeleteThisTab
        '
        Me.mnuDeleteThisTab.Name = "mnuDeleteThisTab"
        Me.mnuDeleteThisTab.Size = New System.Drawing.Size(160, 22)
        Me.mnuDeleteThisTab.Text = "Delete This Tab"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(354, 0)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'XtraTabPage5
        '
        Me.XtraTabPage5.Name = "XtraTabPage5"
        Me.XtraTabPage5.Size = New System.Drawing.Size(354, -3)
        Me.XtraTabPage5.Text = "Reports"
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(354, -3)
        Me.XtraTabPage3.Text = "XtraTabPage3"
        '
        'XtraTabPage4
        '
        Me.XtraTabPage4.Name = "XtraTabPage4"
        Me.XtraTabPage4.Size = New System.Drawing.Size(354, -3)
        Me.XtraTabPage4.Text = "XtraTabPage4"
        '
        'tabsRight
        '
        Me.tabsRight.Appearance.BackColor = System.Drawing.Color.White
        Me.tabsRight.Appearance.Options.UseBackColor = True
        Me.tabsRight.AppearancePage.Header.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.tabsRight.AppearancePage.Header.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tabsRight.AppearancePage.Header.Options.UseBackColor = True
        Me.tabsRight.AppearancePage.HeaderActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.tabsRight.AppearancePage.HeaderActive.Options.UseBackColor = True
        Me.tabsRight.ContextMenuStrip = Me.TabsMenu
        Me.tabsRight.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[False]
        Me.tabsRight.Location = New System.Drawing.Point(490, 3)
        Me.tabsRight.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.tabsRight.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tabsRight.Name = "tabsRight"
        Me.tabsRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabsRight.SelectedTabPage = Me.XtraTabPage1
        Me.tabsRight.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabsRight.Size = New System.Drawing.Size(357, 21)
        Me.tabsRight.TabIndex = 0
        Me.tabsRight.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage6})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(353, 0)
        Me.XtraTabPage1.Text = "Reports"
        '
        'XtraTabPage6
        '
        Me.XtraTabPage6.Name = "XtraTabPage6"
        Me.XtraTabPage6.Size = New System.Drawing.Size(353, -3)
        Me.XtraTabPage6.Text = "Page2"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "pie_chart_32.gif")
        Me.ImageList1.Images.SetKeyName(1, "colum_chart_32.gif")
        Me.ImageList1.Images.SetKeyName(2, "line_chart_32.gif")
        Me.ImageList1.Images.SetKeyName(3, "DataGrid.gif")
        Me.ImageList1.Images.SetKeyName(4, "pencil_32.gif")
        Me.ImageList1.Images.SetKeyName(5, "LineBarChart.gif")
        '
        'PbDesignerPanel
        '
        Me.PbDesignerPanel.AutoScroll = True
        Me.PbDesignerPanel.BackColor = System.Drawing.Color.White
        Me.PbDesignerPanel.BackgroundImage = CType(resources.GetObject("PbDesignerPanel.BackgroundImage"), System.Drawing.Image)
        Me.PbDesignerPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PbDesignerPanel.Controls.Add(Me.lstReports)
        Me.PbDesignerPanel.Controls.Add(Me.btnClearPageFilterList)
        Me.PbDesignerPanel.Controls.Add(Me.PageFilterList)
        Me.PbDesignerPanel.Controls.Add(Me.btnConfigDropDown)
        Me.PbDesignerPanel.Controls.Add(Me.lblCurrentReport)
        Me.PbDesignerPanel.Controls.Add(Me.pTopLeft)
        Me.PbDesignerPanel.Controls.Add(Me.pBottomRight)
        Me.PbDesignerPanel.Controls.Add(Me.pTopRight)
        Me.PbDesignerPanel.Controls.Add(Me.pBottomLeft)
        Me.PbDesignerPanel.Controls.Add(Me.buffer)
        Me.PbDesignerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PbDesignerPanel.Location = New System.Drawing.Point(61, 76)
        Me.PbDesignerPanel.Name = "PbDesignerPanel"
        Me.PbDesignerPanel.Size = New System.Drawing.Size(1028, 512)
        Me.PbDesignerPanel.TabIndex = 5
        '
        'lstReports
        '
        Me.lstReports.ContextMenuStrip = Me.ReportsMenu
        Me.lstReports.Items.AddRange(New Object() {"Report1", "Report2", "Report3"})
        Me.lstReports.Location = New System.Drawing.Point(396, 57)
        Me.lstReports.Name = "lstReports"
        Me.lstReports.Size = New System.Drawing.Size(120, 76)
        Me.lstReports.TabIndex = 6
        Me.lstReports.Visible = False
        '
        'ReportsMenu
        '
        Me.ReportsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddReport2, Me.ToolStripMenuItem3, Me.mnuMoveReportUp, Me.mnuMoveReportDown})
        Me.ReportsMenu.Name = "ReportsMenu"
        Me.ReportsMenu.Size = New System.Drawing.Size(142, 76)
        '
        'mnuAddReport2
        '
        Me.mnuAddReport2.Name = "mnuAddReport2"
        Me.mnuAddReport2.Size = New System.Drawing.Size(141, 22)
        Me.mnuAddReport2.Text = "Add Report"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(138, 6)
        '
        'mnuMoveReportUp
        '
        Me.mnuMoveReportUp.Name = "mnuMoveReportUp"
        Me.mnuMoveReportUp.Size = New System.Drawing.Size(141, 22)
        Me.mnuMoveReportUp.Text = "Move Up"
        '
        'mnuMoveReportDown
        '
        Me.mnuMoveReportDown.Name = "mnuMoveReportDown"
        Me.mnuMoveReportDown.Size = New System.Drawing.Size(141, 22)
        Me.mnuMoveReportDown.Text = "Move Down"
        '
        'btnClearPageFilterList
        '
        Me.btnClearPageFilterList.Location = New System.Drawing.Point(316, 3)
        Me.btnClearPageFilterList.Name = "btnClearPageFilterList"
        Me.btnClearPageFilterList.Size = New System.Drawing.Size(22, 23)
        ToolTipTitleItem7.Text = "Page Filter"
        ToolTipItem7.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem7.Appearance.Options.UseImage = True
        ToolTipItem7.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Clear the filter list.  This will reset the filter list to a pre-configured state." & _
            ""
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "BlueSky Administrator Help"
        SuperToolTip1.Items.Add(ToolTipTitleItem7)
        SuperToolTip1.Items.Add(ToolTipItem7)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem20)
        SuperToolTip1.Items.Add(ToolTipTitleItem8)
        Me.btnClearPageFilterList.SuperTip = SuperToolTip1
        Me.btnClearPageFilterList.TabIndex = 11
        Me.btnClearPageFilterList.Text = "c"
        '
        'PageFilterList
        '
        Me.PageFilterList.EditValue = ""
        Me.PageFilterList.Location = New System.Drawing.Point(64, 4)
        Me.PageFilterList.Name = "PageFilterList"
        Me.PageFilterList.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(43, Byte), Integer))
        Me.PageFilterList.Properties.Appearance.Options.UseForeColor = True
        Me.PageFilterList.Properties.Appearance.Options.UseTextOptions = True
        Me.PageFilterList.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.PageFilterList.Properties.AutoComplete = False
        Me.PageFilterList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PageFilterList.Properties.Sorted = True
        Me.PageFilterList.Size = New System.Drawing.Size(226, 20)
        Me.PageFilterList.TabIndex = 10
        '
        'btnConfigDropDown
        '
        Me.btnConfigDropDown.Location = New System.Drawing.Point(293, 3)
        Me.btnConfigDropDown.Name = "btnConfigDropDown"
        Me.btnConfigDropDown.Size = New System.Drawing.Size(22, 23)
        ToolTipTitleItem9.Text = "Page Filter"
        ToolTipItem8.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem8.Appearance.Options.UseImage = True
        ToolTipItem8.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = resources.GetString("ToolTipItem2.Text")
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "BlueSky Administrator Help"
        SuperToolTip2.Items.Add(ToolTipTitleItem9)
        SuperToolTip2.Items.Add(ToolTipItem8)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem21)
        SuperToolTip2.Items.Add(ToolTipTitleItem10)
        Me.btnConfigDropDown.SuperTip = SuperToolTip2
        Me.btnConfigDropDown.TabIndex = 9
        Me.btnConfigDropDown.Text = "..."
        '
        'lblCurrentReport
        '
        Me.lblCurrentReport.AutoSize = True
        Me.lblCurrentReport.Location = New System.Drawing.Point(476, 6)
        Me.lblCurrentReport.Name = "lblCurrentReport"
        Me.lblCurrentReport.Size = New System.Drawing.Size(148, 13)
        Me.lblCurrentReport.TabIndex = 7
        Me.lblCurrentReport.Text = "Current Report: Not visible..."
        Me.lblCurrentReport.Visible = False
        '
        'pTopLeft
        '
        Me.pTopLeft.AllowDrop = True
        Me.pTopLeft.BackColor = System.Drawing.Color.White
        Me.pTopLeft.Location = New System.Drawing.Point(14, 36)
        Me.pTopLeft.Name = "pTopLeft"
        Me.pTopLeft.Size = New System.Drawing.Size(324, 202)
        Me.pTopLeft.TabIndex = 5
        '
        'pBottomRight
        '
        Me.pBottomRight.AllowDrop = True
        Me.pBottomRight.BackColor = System.Drawing.Color.White
        Me.pBottomRight.Location = New System.Drawing.Point(467, 244)
        Me.pBottomRight.Name = "pBottomRight"
        Me.pBottomRight.Size = New System.Drawing.Size(321, 185)
        Me.pBottomRight.TabIndex = 4
        '
        'pTopRight
        '
        Me.pTopRight.AllowDrop = True
        Me.pTopRight.BackColor = System.Drawing.Color.White
        Me.pTopRight.Location = New System.Drawing.Point(467, 36)
        Me.pTopRight.Name = "pTopRight"
        Me.pTopRight.Size = New System.Drawing.Size(321, 185)
        Me.pTopRight.TabIndex = 3
        '
        'pBottomLeft
        '
        Me.pBottomLeft.AllowDrop = True
        Me.pBottomLeft.BackColor = System.Drawing.Color.White
        Me.pBottomLeft.Location = New System.Drawing.Point(13, 244)
        Me.pBottomLeft.Name = "pBottomLeft"
        Me.pBottomLeft.Size = New System.Drawing.Size(325, 185)
        Me.pBottomLeft.TabIndex = 2
        '
        'buffer
        '
        Me.buffer.BackColor = System.Drawing.Color.Transparent
        Me.buffer.Location = New System.Drawing.Point(3, 486)
        Me.buffer.Name = "buffer"
        Me.buffer.Size = New System.Drawing.Size(797, 10)
        Me.buffer.TabIndex = 0
        Me.buffer.Text = "****************************************************************************************************************************************************************"
        '
        'pBottom
        '
        Me.pBottom.BackColor = System.Drawing.Color.White
        Me.pBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBottom.Location = New System.Drawing.Point(61, 588)
        Me.pBottom.Name = "pBottom"
        Me.pBottom.Size = New System.Drawing.Size(1028, 89)
        Me.pBottom.TabIndex = 6
        '
        'lblPieChart
        '
        Me.lblPieChart.BackColor = System.Drawing.Color.Transparent
        Me.lblPieChart.ImageIndex = 0
        Me.lblPieChart.ImageList = Me.ImageList1
        Me.lblPieChart.Location = New System.Drawing.Point(7, 30)
        Me.lblPieChart.Name = "lblPieChart"
        Me.lblPieChart.Size = New System.Drawing.Size(39, 39)
        ToolTipTitleItem11.Text = "Pie Chart"
        ToolTipItem9.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem9.Appearance.Options.UseImage = True
        ToolTipItem9.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Drag this icon to the Performance books page to create a Pie Chart object"
        SuperToolTip3.Items.Add(ToolTipTitleItem11)
        SuperToolTip3.Items.Add(ToolTipItem9)
        Me.ToolTipController1.SetSuperTip(Me.lblPieChart, SuperToolTip3)
        Me.lblPieChart.TabIndex = 8
        Me.lblPieChart.Visible = False
        '
        'lblBarChart
        '
        Me.lblBarChart.BackColor = System.Drawing.Color.Transparent
        Me.lblBarChart.ImageIndex = 1
        Me.lblBarChart.ImageList = Me.ImageList1
        Me.lblBarChart.Location = New System.Drawing.Point(7, 75)
        Me.lblBarChart.Name = "lblBarChart"
        Me.lblBarChart.Size = New System.Drawing.Size(39, 39)
        ToolTipTitleItem12.Text = "Bar Chart"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Drag this icon to the Performance books page to create a Bar Chart object"
        SuperToolTip4.Items.Add(ToolTipTitleItem12)
        SuperToolTip4.Items.Add(ToolTipItem10)
        Me.ToolTipController1.SetSuperTip(Me.lblBarChart, SuperToolTip4)
        Me.lblBarChart.TabIndex = 9
        Me.lblBarChart.Visible = False
        '
        'lblLineChart
        '
        Me.lblLineChart.BackColor = System.Drawing.Color.Transparent
        Me.lblLineChart.ImageIndex = 2
        Me.lblLineChart.ImageList = Me.ImageList1
        Me.lblLineChart.Location = New System.Drawing.Point(7, 120)
        Me.lblLineChart.Name = "lblLineChart"
        Me.lblLineChart.Size = New System.Drawing.Size(39, 39)
        ToolTipTitleItem13.Text = "Line Chart"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Drag this icon to the Performance books page to create a Line Chart object"
        SuperToolTip5.Items.Add(ToolTipTitleItem13)
        SuperToolTip5.Items.Add(ToolTipItem11)
        Me.ToolTipController1.SetSuperTip(Me.lblLineChart, SuperToolTip5)
        Me.lblLineChart.TabIndex = 10
        Me.lblLineChart.Visible = False
        '
        'lblDataGrid
        '
        Me.lblDataGrid.BackColor = System.Drawing.Color.Transparent
        Me.lblDataGrid.ImageIndex = 3
        Me.lblDataGrid.ImageList = Me.ImageList1
        Me.lblDataGrid.Location = New System.Drawing.Point(7, 215)
        Me.lblDataGrid.Name = "lblDataGrid"
        Me.lblDataGrid.Size = New System.Drawing.Size(39, 39)
        ToolTipTitleItem14.Text = "Data Grid"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Drag this icon to the Performance books page to create a Data Grid object"
        SuperToolTip6.Items.Add(ToolTipTitleItem14)
        SuperToolTip6.Items.Add(ToolTipItem12)
        Me.ToolTipController1.SetSuperTip(Me.lblDataGrid, SuperToolTip6)
        Me.lblDataGrid.TabIndex = 11
        Me.lblDataGrid.Visible = False
        '
        'pToolbarLeft
        '
        Me.pToolbarLeft.BackColor = System.Drawing.Color.White
        Me.pToolbarLeft.Controls.Add(Me.lblLearnMore)
        Me.pToolbarLeft.Controls.Add(Me.lblLineBar)
        Me.pToolbarLeft.Controls.Add(Me.pToolbarHeader)
        Me.pToolbarLeft.Controls.Add(Me.Panel2)
        Me.pToolbarLeft.Controls.Add(Me.lblDataGrid)
        Me.pToolbarLeft.Controls.Add(Me.lblLineChart)
        Me.pToolbarLeft.Controls.Add(Me.lblBarChart)
        Me.pToolbarLeft.Controls.Add(Me.lblPieChart)
        Me.pToolbarLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pToolbarLeft.Location = New System.Drawing.Point(0, 76)
        Me.pToolbarLeft.Name = "pToolbarLeft"
        Me.pToolbarLeft.Size = New System.Drawing.Size(61, 601)
        Me.pToolbarLeft.TabIndex = 4
        '
        'lblLearnMore
        '
        Me.lblLearnMore.BackColor = System.Drawing.Color.Transparent
        Me.lblLearnMore.Image = CType(resources.GetObject("lblLearnMore.Image"), System.Drawing.Image)
        Me.lblLearnMore.Location = New System.Drawing.Point(6, 258)
        Me.lblLearnMore.Name = "lblLearnMore"
        Me.lblLearnMore.Size = New System.Drawing.Size(39, 39)
        ToolTipTitleItem15.Text = "Learn More"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Drag this icon to the Performance books page to create a Learn More (text/html) o" & _
            "bject"
        SuperToolTip7.Items.Add(ToolTipTitleItem15)
        SuperToolTip7.Items.Add(ToolTipItem13)
        Me.ToolTipController1.SetSuperTip(Me.lblLearnMore, SuperToolTip7)
        Me.lblLearnMore.TabIndex = 16
        Me.lblLearnMore.Visible = False
        '
        'lblLineBar
        '
        Me.lblLineBar.BackColor = System.Drawing.Color.Transparent
        Me.lblLineBar.ImageIndex = 5
        Me.lblLineBar.ImageList = Me.ImageList1
        Me.lblLineBar.Location = New System.Drawing.Point(6, 167)
        Me.lblLineBar.Name = "lblLineBar"
        Me.lblLineBar.Size = New System.Drawing.Size(39, 39)
        ToolTipTitleItem16.Text = "Line / Bar Chart"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Drag this icon to the Performance books page to create a Line / Bar Chart object"
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        SuperToolTip8.Items.Add(ToolTipItem14)
        Me.ToolTipController1.SetSuperTip(Me.lblLineBar, SuperToolTip8)
        Me.lblLineBar.TabIndex = 15
        Me.lblLineBar.Visible = False
        '
        'pToolbarHeader
        '
        Me.pToolbarHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pToolbarHeader.Location = New System.Drawing.Point(0, 0)
        Me.pToolbarHeader.Name = "pToolbarHeader"
        Me.pToolbarHeader.Size = New System.Drawing.Size(51, 22)
        Me.pToolbarHeader.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(51, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(10, 601)
        Me.Panel2.TabIndex = 14
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PerformanceBookDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1089, 677)
        Me.Controls.Add(Me.pBottom)
        Me.Controls.Add(Me.PbDesignerPanel)
        Me.Controls.Add(Me.pToolbarLeft)
        Me.Controls.Add(Me.pTabs)
        Me.Controls.Add(Me.pToolbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "PerformanceBookDesigner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Performance Book Designer"
        Me.pToolbar.ResumeLayout(False)
        Me.pToolbar.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pTabs.ResumeLayout(False)
        CType(Me.tabsLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabsLeft.ResumeLayout(False)
        Me.TabsMenu.ResumeLayout(False)
        CType(Me.tabsRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabsRight.ResumeLayout(False)
        Me.PbDesignerPanel.ResumeLayout(False)
        Me.PbDesignerPanel.PerformLayout()
        CType(Me.lstReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReportsMenu.ResumeLayout(False)
        CType(Me.PageFilterList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pToolbarLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
