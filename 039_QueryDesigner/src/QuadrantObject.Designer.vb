<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuadrantObject
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuadrantObject))
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SideBySideBarSeriesLabel1 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SideBySideBarSeriesLabel2 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim SideBySideBarSeriesLabel3 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RuntimeChart = New DevExpress.XtraCharts.ChartControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConfigurationWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChartViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LearnMoreViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveQuadrantToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureEventConsumersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureURLLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveQuadrantToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.pnlTop = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.ChartFilterList = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnClearList = New System.Windows.Forms.Label()
        Me.lblDragDrop = New System.Windows.Forms.Label()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.btnConfigDropDown = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlRight = New DevExpress.XtraEditors.PanelControl()
        Me.LoadingCircle = New RSIUIControls.LoadingCircle()
        Me.btnConfigureEvents = New System.Windows.Forms.Label()
        Me.btnCube = New System.Windows.Forms.Label()
        Me.btnChart = New System.Windows.Forms.Label()
        Me.btnDataGrid = New System.Windows.Forms.Label()
        Me.btnZoom = New System.Windows.Forms.Label()
        Me.btnLearnMore = New System.Windows.Forms.Label()
        Me.bw = New System.ComponentModel.BackgroundWorker()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pnlError = New DevExpress.XtraEditors.PanelControl()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.lblClose = New DevExpress.XtraEditors.LabelControl()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.RuntimeChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.ChartFilterList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.pnlRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRight.SuspendLayout()
        CType(Me.pnlError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlError.SuspendLayout()
        Me.SuspendLayout()
        '
        'RuntimeChart
        '
        Me.RuntimeChart.AppearanceName = "Chameleon"
        Me.RuntimeChart.BorderOptions.Visible = False
        Me.RuntimeChart.ContextMenuStrip = Me.ContextMenuStrip1
        XyDiagram1.AxisX.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisX.Range.SideMarginsEnabled = True
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisY.Range.SideMarginsEnabled = True
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.RuntimeChart.Diagram = XyDiagram1
        Me.RuntimeChart.Location = New System.Drawing.Point(12, 39)
        Me.RuntimeChart.Name = "RuntimeChart"
        Me.RuntimeChart.PaletteName = "BlueSkyDefault"
        Me.RuntimeChart.PaletteRepository.Add("BlueSkyDefault", New DevExpress.XtraCharts.Palette("BlueSkyDefault", DevExpress.XtraCharts.PaletteScaleMode.Repeat, New DevExpress.XtraCharts.PaletteEntry() {New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(191, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(71, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(178, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(235, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(37, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(171, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(216, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(255, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(105, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(216, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(168, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(255, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(93, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(212, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(171, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(207, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(157, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(119, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(119, Byte), Integer)))}))
        SideBySideBarSeriesLabel1.LineVisible = True
        Series1.Label = SideBySideBarSeriesLabel1
        Series1.Name = "Series 1"
        SideBySideBarSeriesLabel2.LineVisible = True
        Series2.Label = SideBySideBarSeriesLabel2
        Series2.Name = "Series 2"
        Me.RuntimeChart.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2}
        SideBySideBarSeriesLabel3.LineVisible = True
        Me.RuntimeChart.SeriesTemplate.Label = SideBySideBarSeriesLabel3
        Me.RuntimeChart.Size = New System.Drawing.Size(115, 93)
        Me.RuntimeChart.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurationWizardToolStripMenuItem, Me.ToolStripMenuItem5, Me.ChartViewToolStripMenuItem, Me.DataGridViewToolStripMenuItem, Me.LearnMoreViewToolStripMenuItem, Me.ToolStripMenuItem1, Me.ZoomToolStripMenuItem, Me.ToolStripMenuItem4, Me.MoveQuadrantToolStripMenuItem, Me.ConfigureEventConsumersToolStripMenuItem, Me.ConfigureURLLinkToolStripMenuItem, Me.ToolStripMenuItem2, Me.RemoveQuadrantToolStripMenuItem, Me.ToolStripMenuItem3, Me.PropertiesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(220, 254)
        '
        'ConfigurationWizardToolStripMenuItem
        '
        Me.ConfigurationWizardToolStripMenuItem.Name = "ConfigurationWizardToolStripMenuItem"
        Me.ConfigurationWizardToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ConfigurationWizardToolStripMenuItem.Text = "Configuration Wizard"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(216, 6)
        '
        'ChartViewToolStripMenuItem
        '
        Me.ChartViewToolStripMenuItem.Image = CType(resources.GetObject("ChartViewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ChartViewToolStripMenuItem.Name = "ChartViewToolStripMenuItem"
        Me.ChartViewToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ChartViewToolStripMenuItem.Text = "Chart View"
        '
        'DataGridViewToolStripMenuItem
        '
        Me.DataGridViewToolStripMenuItem.Image = CType(resources.GetObject("DataGridViewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DataGridViewToolStripMenuItem.Name = "DataGridViewToolStripMenuItem"
        Me.DataGridViewToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DataGridViewToolStripMenuItem.Text = "Data Grid View"
        '
        'LearnMoreViewToolStripMenuItem
        '
        Me.LearnMoreViewToolStripMenuItem.Image = CType(resources.GetObject("LearnMoreViewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LearnMoreViewToolStripMenuItem.Name = "LearnMoreViewToolStripMenuItem"
        Me.LearnMoreViewToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.LearnMoreViewToolStripMenuItem.Text = "Learn More View"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(216, 6)
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.Image = CType(resources.GetObject("ZoomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(216, 6)
        '
        'MoveQuadrantToolStripMenuItem
        '
        Me.MoveQuadrantToolStripMenuItem.Image = CType(resources.GetObject("MoveQuadrantToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MoveQuadrantToolStripMenuItem.Name = "MoveQuadrantToolStripMenuItem"
        Me.MoveQuadrantToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.MoveQuadrantToolStripMenuItem.Text = "Move Quadrant"
        '
        'ConfigureEventConsumersToolStripMenuItem
        '
        Me.ConfigureEventConsumersToolStripMenuItem.Image = CType(resources.GetObject("ConfigureEventConsumersToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConfigureEventConsumersToolStripMenuItem.Name = "ConfigureEventConsumersToolStripMenuItem"
        Me.ConfigureEventConsumersToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ConfigureEventConsumersToolStripMenuItem.Text = "Configure Event Consumers"
        '
        'ConfigureURLLinkToolStripMenuItem
        '
        Me.ConfigureURLLinkToolStripMenuItem.Image = CType(resources.GetObject("ConfigureURLLinkToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConfigureURLLinkToolStripMenuItem.Name = "ConfigureURLLinkToolStripMenuItem"
        Me.ConfigureURLLinkToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ConfigureURLLinkToolStripMenuItem.Text = "Configure URL link"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(216, 6)
        '
        'RemoveQuadrantToolStripMenuItem
        '
        Me.RemoveQuadrantToolStripMenuItem.Image = CType(resources.GetObject("RemoveQuadrantToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RemoveQuadrantToolStripMenuItem.Name = "RemoveQuadrantToolStripMenuItem"
        Me.RemoveQuadrantToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RemoveQuadrantToolStripMenuItem.Text = "Remove Quadrant"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(216, 6)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Image = CType(resources.GetObject("PropertiesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Grid.BackgroundColor = System.Drawing.Color.White
        Me.Grid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Grid.Location = New System.Drawing.Point(152, 39)
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.RowHeadersVisible = False
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Grid.Size = New System.Drawing.Size(102, 93)
        Me.Grid.TabIndex = 1
        '
        'TextBox
        '
        Me.TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TextBox.Location = New System.Drawing.Point(53, 138)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(201, 36)
        Me.TextBox.TabIndex = 2
        '
        'pnlTop
        '
        Me.pnlTop.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlTop.Appearance.Options.UseBackColor = True
        Me.pnlTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTop.Controls.Add(Me.PanelControl2)
        Me.pnlTop.Controls.Add(Me.PanelControl1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnlTop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(321, 25)
        Me.pnlTop.TabIndex = 3
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.ChartFilterList)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PanelControl2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(251, 25)
        Me.PanelControl2.TabIndex = 1
        '
        'ChartFilterList
        '
        Me.ChartFilterList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartFilterList.EditValue = ""
        Me.ChartFilterList.Location = New System.Drawing.Point(0, 0)
        Me.ChartFilterList.Name = "ChartFilterList"
        Me.ChartFilterList.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(43, Byte), Integer))
        Me.ChartFilterList.Properties.Appearance.Options.UseForeColor = True
        Me.ChartFilterList.Properties.Appearance.Options.UseTextOptions = True
        Me.ChartFilterList.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ChartFilterList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ChartFilterList.Properties.Sorted = True
        Me.ChartFilterList.Size = New System.Drawing.Size(251, 20)
        Me.ChartFilterList.TabIndex = 11
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.btnClearList)
        Me.PanelControl1.Controls.Add(Me.lblDragDrop)
        Me.PanelControl1.Controls.Add(Me.lblDelete)
        Me.PanelControl1.Controls.Add(Me.btnConfigDropDown)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl1.Location = New System.Drawing.Point(251, 0)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(70, 25)
        Me.PanelControl1.TabIndex = 0
        '
        'btnClearList
        '
        Me.btnClearList.ForeColor = System.Drawing.Color.Black
        Me.btnClearList.Image = CType(resources.GetObject("btnClearList.Image"), System.Drawing.Image)
        Me.btnClearList.Location = New System.Drawing.Point(20, 2)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(16, 20)
        ToolTipTitleItem1.Text = "<-  Clear the filter list"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "This option will clear the filter list to its pre-configured state."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.btnClearList, SuperToolTip1)
        Me.btnClearList.TabIndex = 5
        Me.btnClearList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDragDrop
        '
        Me.lblDragDrop.ForeColor = System.Drawing.Color.Black
        Me.lblDragDrop.Image = CType(resources.GetObject("lblDragDrop.Image"), System.Drawing.Image)
        Me.lblDragDrop.Location = New System.Drawing.Point(37, 2)
        Me.lblDragDrop.Name = "lblDragDrop"
        Me.lblDragDrop.Size = New System.Drawing.Size(16, 20)
        ToolTipTitleItem2.Text = "Move Quadrant"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Move this quadrant left, right, up or down..."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me.lblDragDrop, SuperToolTip2)
        Me.lblDragDrop.TabIndex = 4
        Me.lblDragDrop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDelete
        '
        Me.lblDelete.ForeColor = System.Drawing.Color.Black
        Me.lblDelete.Location = New System.Drawing.Point(56, 2)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(10, 20)
        ToolTipTitleItem3.Text = "Close Quadrant"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Removes the quadrant from the report"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.ToolTipController1.SetSuperTip(Me.lblDelete, SuperToolTip3)
        Me.lblDelete.TabIndex = 3
        Me.lblDelete.Text = "X"
        Me.lblDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnConfigDropDown
        '
        Me.btnConfigDropDown.Location = New System.Drawing.Point(0, 0)
        Me.btnConfigDropDown.Name = "btnConfigDropDown"
        Me.btnConfigDropDown.Size = New System.Drawing.Size(20, 23)
        ToolTipTitleItem4.Text = "Object Filter"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = resources.GetString("ToolTipItem4.Text")
        ToolTipTitleItem5.LeftIndent = 6
        ToolTipTitleItem5.Text = "BlueSky Administrator Help"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip4.Items.Add(ToolTipTitleItem5)
        Me.btnConfigDropDown.SuperTip = SuperToolTip4
        Me.btnConfigDropDown.TabIndex = 1
        Me.btnConfigDropDown.Text = "..."
        '
        'pnlRight
        '
        Me.pnlRight.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlRight.Appearance.Options.UseBackColor = True
        Me.pnlRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlRight.Controls.Add(Me.LoadingCircle)
        Me.pnlRight.Controls.Add(Me.btnConfigureEvents)
        Me.pnlRight.Controls.Add(Me.btnCube)
        Me.pnlRight.Controls.Add(Me.btnChart)
        Me.pnlRight.Controls.Add(Me.btnDataGrid)
        Me.pnlRight.Controls.Add(Me.btnZoom)
        Me.pnlRight.Controls.Add(Me.btnLearnMore)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(291, 25)
        Me.pnlRight.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnlRight.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(30, 160)
        Me.pnlRight.TabIndex = 4
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.Color = System.Drawing.Color.Blue
        Me.LoadingCircle.InnerCircleRadius = 4
        Me.LoadingCircle.Location = New System.Drawing.Point(5, 135)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 6
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(20, 20)
        Me.LoadingCircle.SpokeThickness = 2
        Me.LoadingCircle.TabIndex = 5
        Me.LoadingCircle.Text = "LoadingCircle1"
        Me.LoadingCircle.Visible = False
        '
        'btnConfigureEvents
        '
        Me.btnConfigureEvents.Image = CType(resources.GetObject("btnConfigureEvents.Image"), System.Drawing.Image)
        Me.btnConfigureEvents.Location = New System.Drawing.Point(4, 104)
        Me.btnConfigureEvents.Name = "btnConfigureEvents"
        Me.btnConfigureEvents.Size = New System.Drawing.Size(20, 20)
        Me.btnConfigureEvents.TabIndex = 6
        Me.ToolTipController1.SetToolTip(Me.btnConfigureEvents, "Configure filter events (producers and consumers)")
        '
        'btnCube
        '
        Me.btnCube.Image = CType(resources.GetObject("btnCube.Image"), System.Drawing.Image)
        Me.btnCube.Location = New System.Drawing.Point(4, 84)
        Me.btnCube.Name = "btnCube"
        Me.btnCube.Size = New System.Drawing.Size(20, 20)
        Me.btnCube.TabIndex = 4
        Me.ToolTipController1.SetToolTip(Me.btnCube, "Configure a cube location on the web server")
        '
        'btnChart
        '
        Me.btnChart.Image = CType(resources.GetObject("btnChart.Image"), System.Drawing.Image)
        Me.btnChart.Location = New System.Drawing.Point(4, 64)
        Me.btnChart.Name = "btnChart"
        Me.btnChart.Size = New System.Drawing.Size(20, 20)
        Me.btnChart.TabIndex = 3
        Me.ToolTipController1.SetToolTip(Me.btnChart, "Switch to the Chart view")
        '
        'btnDataGrid
        '
        Me.btnDataGrid.Image = CType(resources.GetObject("btnDataGrid.Image"), System.Drawing.Image)
        Me.btnDataGrid.Location = New System.Drawing.Point(5, 44)
        Me.btnDataGrid.Name = "btnDataGrid"
        Me.btnDataGrid.Size = New System.Drawing.Size(20, 20)
        Me.btnDataGrid.TabIndex = 2
        Me.ToolTipController1.SetToolTip(Me.btnDataGrid, "Switch to the data grid view")
        '
        'btnZoom
        '
        Me.btnZoom.Image = CType(resources.GetObject("btnZoom.Image"), System.Drawing.Image)
        Me.btnZoom.Location = New System.Drawing.Point(4, 24)
        Me.btnZoom.Name = "btnZoom"
        Me.btnZoom.Size = New System.Drawing.Size(20, 20)
        Me.btnZoom.TabIndex = 1
        Me.ToolTipController1.SetToolTip(Me.btnZoom, "Zoom this object to larger window")
        '
        'btnLearnMore
        '
        Me.btnLearnMore.Image = CType(resources.GetObject("btnLearnMore.Image"), System.Drawing.Image)
        Me.btnLearnMore.Location = New System.Drawing.Point(5, 4)
        Me.btnLearnMore.Name = "btnLearnMore"
        Me.btnLearnMore.Size = New System.Drawing.Size(20, 20)
        Me.btnLearnMore.TabIndex = 0
        Me.ToolTipController1.SetToolTip(Me.btnLearnMore, "Switch to the Learn More view")
        '
        'pnlError
        '
        Me.pnlError.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pnlError.Appearance.Options.UseBackColor = True
        Me.pnlError.Controls.Add(Me.lblMessage)
        Me.pnlError.Controls.Add(Me.lblClose)
        Me.pnlError.Location = New System.Drawing.Point(12, 49)
        Me.pnlError.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlError.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(258, 125)
        Me.pnlError.TabIndex = 6
        Me.pnlError.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Options.UseTextOptions = True
        Me.lblMessage.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblMessage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Location = New System.Drawing.Point(3, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblMessage.Size = New System.Drawing.Size(252, 106)
        Me.lblMessage.TabIndex = 1
        '
        'lblClose
        '
        Me.lblClose.Appearance.Options.UseTextOptions = True
        Me.lblClose.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblClose.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblClose.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblClose.Location = New System.Drawing.Point(3, 3)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(252, 13)
        Me.lblClose.TabIndex = 0
        Me.lblClose.Text = "  X  "
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'QuadrantObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TextBox)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.RuntimeChart)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlError)
        Me.Name = "QuadrantObject"
        Me.Size = New System.Drawing.Size(321, 185)
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RuntimeChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.ChartFilterList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.pnlRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRight.ResumeLayout(False)
        CType(Me.pnlError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlError.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RuntimeChart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents pnlTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlRight As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnDataGrid As System.Windows.Forms.Label
    Friend WithEvents btnZoom As System.Windows.Forms.Label
    Friend WithEvents btnLearnMore As System.Windows.Forms.Label
    Friend WithEvents btnChart As System.Windows.Forms.Label
    Friend WithEvents btnCube As System.Windows.Forms.Label
    Friend WithEvents btnConfigDropDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker
    Friend WithEvents LoadingCircle As RSIUIControls.LoadingCircle
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnConfigureEvents As System.Windows.Forms.Label
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlError As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblClose As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ChartFilterList As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents lblDragDrop As System.Windows.Forms.Label
    Friend WithEvents btnClearList As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChartViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LearnMoreViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveQuadrantToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveQuadrantToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfigureEventConsumersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigureURLLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationWizardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator

End Class
