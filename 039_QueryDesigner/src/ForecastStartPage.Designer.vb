<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastStartPage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastStartPage))
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series5 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SideBySideBarSeriesLabel10 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim Series6 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SideBySideBarSeriesLabel11 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim SideBySideBarSeriesLabel12 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SimpleDiagram3D1 As DevExpress.XtraCharts.SimpleDiagram3D = New DevExpress.XtraCharts.SimpleDiagram3D()
        Dim RectangleGradientFillOptions1 As DevExpress.XtraCharts.RectangleGradientFillOptions = New DevExpress.XtraCharts.RectangleGradientFillOptions()
        Dim Series7 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim Pie3DSeriesLabel3 As DevExpress.XtraCharts.Pie3DSeriesLabel = New DevExpress.XtraCharts.Pie3DSeriesLabel()
        Dim Pie3DSeriesView3 As DevExpress.XtraCharts.Pie3DSeriesView = New DevExpress.XtraCharts.Pie3DSeriesView()
        Dim Pie3DSeriesLabel4 As DevExpress.XtraCharts.Pie3DSeriesLabel = New DevExpress.XtraCharts.Pie3DSeriesLabel()
        Dim Pie3DSeriesView4 As DevExpress.XtraCharts.Pie3DSeriesView = New DevExpress.XtraCharts.Pie3DSeriesView()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkAutoRefresh = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlBottomChart = New System.Windows.Forms.Panel()
        Me.Chart = New DevExpress.XtraCharts.ChartControl()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cboCustomer = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.pnlLeftTopMain = New System.Windows.Forms.Panel()
        Me.grdConsumption = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcCustomer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcForecast = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcHistory = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcConsumed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cboTimeRange = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.cboMonth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cboYear = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboMeasure = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtForecastName = New DevExpress.XtraEditors.TextEdit()
        Me.btnForecastEllipse = New DevExpress.XtraEditors.SimpleButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtForecastIdHidden = New DevExpress.XtraEditors.TextEdit()
        Me.txtForecastPathHidden = New DevExpress.XtraEditors.TextEdit()
        Me.pnlHeaderLeft = New System.Windows.Forms.Panel()
        Me.llOpenThisForecast = New System.Windows.Forms.LinkLabel()
        Me.pnlTopRight = New System.Windows.Forms.Panel()
        Me.PieChart = New DevExpress.XtraCharts.ChartControl()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cboPieMeasure = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblPieChartMessage = New System.Windows.Forms.Label()
        Me.cboDimension = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlHeaderRight = New System.Windows.Forms.Panel()
        Me.SplitterControl2 = New DevExpress.XtraEditors.SplitterControl()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.bwPercentConsumedGrid = New System.ComponentModel.BackgroundWorker()
        Me.bwBottomChart = New System.ComponentModel.BackgroundWorker()
        Me.bwPieChart = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.llHide = New System.Windows.Forms.LinkLabel()
        Me.HeaderPanel.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.chkAutoRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottomChart.SuspendLayout()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.cboCustomer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeftTopMain.SuspendLayout()
        CType(Me.grdConsumption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.cboTimeRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMeasure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtForecastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtForecastIdHidden.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtForecastPathHidden.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeaderLeft.SuspendLayout()
        Me.pnlTopRight.SuspendLayout()
        CType(Me.PieChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SimpleDiagram3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.cboPieMeasure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDimension.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.Panel5)
        Me.HeaderPanel.Controls.Add(Me.Label1)
        Me.HeaderPanel.Controls.Add(Me.Label2)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1134, 72)
        Me.HeaderPanel.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.llHide)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.lblDate)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(900, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(234, 72)
        Me.Panel5.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(26, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(200, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Contoso Planning Ltd"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(14, 51)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(212, 16)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "{Date}"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(12, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 64)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(74, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(800, 60)
        Me.Label2.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkAutoRefresh)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 813)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1134, 23)
        Me.Panel2.TabIndex = 1
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.Location = New System.Drawing.Point(8, 3)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Properties.Caption = "Auto-refresh on system startup"
        Me.chkAutoRefresh.Size = New System.Drawing.Size(319, 19)
        Me.chkAutoRefresh.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(8, 741)
        Me.Panel3.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(1126, 72)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(8, 741)
        Me.Panel4.TabIndex = 3
        '
        'pnlBottomChart
        '
        Me.pnlBottomChart.Controls.Add(Me.Chart)
        Me.pnlBottomChart.Controls.Add(Me.Panel8)
        Me.pnlBottomChart.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomChart.Location = New System.Drawing.Point(8, 466)
        Me.pnlBottomChart.Name = "pnlBottomChart"
        Me.pnlBottomChart.Size = New System.Drawing.Size(1118, 347)
        Me.pnlBottomChart.TabIndex = 4
        '
        'Chart
        '
        Me.Chart.AppearanceName = "Chameleon"
        Me.Chart.BorderOptions.Visible = False
        XyDiagram1.AxisX.Label.Angle = -30
        XyDiagram1.AxisX.Label.Antialiasing = True
        XyDiagram1.AxisX.Label.TextColor = System.Drawing.Color.Black
        XyDiagram1.AxisX.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisX.Range.SideMarginsEnabled = True
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.Range.ScrollingRange.SideMarginsEnabled = True
        XyDiagram1.AxisY.Range.SideMarginsEnabled = True
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.Chart.Diagram = XyDiagram1
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Location = New System.Drawing.Point(0, 28)
        Me.Chart.Name = "Chart"
        Me.Chart.PaletteName = "Solstice"
        SideBySideBarSeriesLabel10.Antialiasing = True
        SideBySideBarSeriesLabel10.Border.Visible = False
        SideBySideBarSeriesLabel10.LineVisible = True
        SideBySideBarSeriesLabel10.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default
        SideBySideBarSeriesLabel10.Shadow.Visible = True
        SideBySideBarSeriesLabel10.Visible = False
        Series5.Label = SideBySideBarSeriesLabel10
        Series5.Name = "Series 1"
        SideBySideBarSeriesLabel11.Border.Visible = False
        SideBySideBarSeriesLabel11.LineVisible = True
        SideBySideBarSeriesLabel11.Shadow.Visible = True
        SideBySideBarSeriesLabel11.Visible = False
        Series6.Label = SideBySideBarSeriesLabel11
        Series6.Name = "Series 2"
        Me.Chart.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series5, Series6}
        SideBySideBarSeriesLabel12.LineVisible = True
        Me.Chart.SeriesTemplate.Label = SideBySideBarSeriesLabel12
        Me.Chart.Size = New System.Drawing.Size(1118, 319)
        Me.Chart.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cboCustomer)
        Me.Panel8.Controls.Add(Me.Label11)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1118, 28)
        Me.Panel8.TabIndex = 3
        '
        'cboCustomer
        '
        Me.cboCustomer.EditValue = ""
        Me.cboCustomer.Location = New System.Drawing.Point(82, 4)
        Me.cboCustomer.Name = "cboCustomer"
        Me.cboCustomer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCustomer.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboCustomer.Size = New System.Drawing.Size(226, 20)
        Me.cboCustomer.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Customer: "
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(8, 460)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(1118, 6)
        Me.SplitterControl1.TabIndex = 5
        Me.SplitterControl1.TabStop = False
        '
        'pnlLeftTopMain
        '
        Me.pnlLeftTopMain.Controls.Add(Me.grdConsumption)
        Me.pnlLeftTopMain.Controls.Add(Me.Panel6)
        Me.pnlLeftTopMain.Controls.Add(Me.pnlHeaderLeft)
        Me.pnlLeftTopMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftTopMain.Location = New System.Drawing.Point(8, 72)
        Me.pnlLeftTopMain.Name = "pnlLeftTopMain"
        Me.pnlLeftTopMain.Size = New System.Drawing.Size(497, 388)
        Me.pnlLeftTopMain.TabIndex = 6
        '
        'grdConsumption
        '
        Me.grdConsumption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdConsumption.Location = New System.Drawing.Point(0, 126)
        Me.grdConsumption.MainView = Me.GridView1
        Me.grdConsumption.Name = "grdConsumption"
        Me.grdConsumption.Size = New System.Drawing.Size(497, 262)
        Me.grdConsumption.TabIndex = 2
        Me.grdConsumption.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcCustomer, Me.gcForecast, Me.gcHistory, Me.gcConsumed})
        Me.GridView1.GridControl = Me.grdConsumption
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowViewCaption = True
        Me.GridView1.ViewCaption = "Consumption Report"
        '
        'gcCustomer
        '
        Me.gcCustomer.Caption = "Customer"
        Me.gcCustomer.FieldName = "CUSTOMER"
        Me.gcCustomer.Name = "gcCustomer"
        Me.gcCustomer.Visible = True
        Me.gcCustomer.VisibleIndex = 0
        '
        'gcForecast
        '
        Me.gcForecast.Caption = "Forecast"
        Me.gcForecast.FieldName = "FORECAST"
        Me.gcForecast.Name = "gcForecast"
        Me.gcForecast.Visible = True
        Me.gcForecast.VisibleIndex = 1
        '
        'gcHistory
        '
        Me.gcHistory.Caption = "Actuals"
        Me.gcHistory.FieldName = "HISTORY"
        Me.gcHistory.Name = "gcHistory"
        Me.gcHistory.Visible = True
        Me.gcHistory.VisibleIndex = 2
        '
        'gcConsumed
        '
        Me.gcConsumed.Caption = "% Consumed"
        Me.gcConsumed.DisplayFormat.FormatString = "###,##0.00%"
        Me.gcConsumed.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcConsumed.FieldName = "CONSUMED"
        Me.gcConsumed.Name = "gcConsumed"
        Me.gcConsumed.Visible = True
        Me.gcConsumed.VisibleIndex = 3
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cboTimeRange)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.btnRefresh)
        Me.Panel6.Controls.Add(Me.cboMonth)
        Me.Panel6.Controls.Add(Me.cboYear)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Controls.Add(Me.cboMeasure)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.txtForecastName)
        Me.Panel6.Controls.Add(Me.btnForecastEllipse)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.txtForecastIdHidden)
        Me.Panel6.Controls.Add(Me.txtForecastPathHidden)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 28)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(497, 98)
        Me.Panel6.TabIndex = 1
        '
        'cboTimeRange
        '
        Me.cboTimeRange.EditValue = "MTD"
        Me.cboTimeRange.Location = New System.Drawing.Point(373, 68)
        Me.cboTimeRange.Name = "cboTimeRange"
        Me.cboTimeRange.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTimeRange.Properties.Items.AddRange(New Object() {"MTD", "YTD"})
        Me.cboTimeRange.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboTimeRange.Size = New System.Drawing.Size(74, 20)
        Me.cboTimeRange.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(300, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Time Range:"
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(455, 33)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(35, 57)
        ToolTipTitleItem1.Text = "Refresh"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Click here to refresh the page elements with the data from the latest settings."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.btnRefresh.SuperTip = SuperToolTip1
        Me.btnRefresh.TabIndex = 11
        '
        'cboMonth
        '
        Me.cboMonth.EditValue = "January"
        Me.cboMonth.Location = New System.Drawing.Point(190, 68)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMonth.Properties.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboMonth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboMonth.Size = New System.Drawing.Size(88, 20)
        Me.cboMonth.TabIndex = 10
        '
        'cboYear
        '
        Me.cboYear.EditValue = "2009"
        Me.cboYear.Location = New System.Drawing.Point(61, 68)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboYear.Properties.Items.AddRange(New Object() {"2000", "2001", "2002", "2003", "2004", "2005", "2006", "2007", "2008", "2009", "2010", "2011", "2012", "2013", "2014", "2015", "2016", "2017", "2018", "2019", "2020"})
        Me.cboYear.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboYear.Size = New System.Drawing.Size(74, 20)
        Me.cboYear.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Year: "
        '
        'cboMeasure
        '
        Me.cboMeasure.EditValue = "Units"
        Me.cboMeasure.Location = New System.Drawing.Point(373, 35)
        Me.cboMeasure.Name = "cboMeasure"
        Me.cboMeasure.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMeasure.Properties.Items.AddRange(New Object() {"Units", "Dollars"})
        Me.cboMeasure.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboMeasure.Size = New System.Drawing.Size(74, 20)
        Me.cboMeasure.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(429, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Enter or select the parameters you would like to use for your summary information" & _
            " page"
        '
        'txtForecastName
        '
        Me.txtForecastName.Location = New System.Drawing.Point(61, 35)
        Me.txtForecastName.Name = "txtForecastName"
        Me.txtForecastName.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.txtForecastName.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Black
        Me.txtForecastName.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.txtForecastName.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.txtForecastName.Properties.ReadOnly = True
        Me.txtForecastName.Size = New System.Drawing.Size(217, 20)
        Me.txtForecastName.TabIndex = 2
        '
        'btnForecastEllipse
        '
        Me.btnForecastEllipse.Location = New System.Drawing.Point(281, 33)
        Me.btnForecastEllipse.Name = "btnForecastEllipse"
        Me.btnForecastEllipse.Size = New System.Drawing.Size(22, 23)
        Me.btnForecastEllipse.TabIndex = 3
        Me.btnForecastEllipse.Text = " ... "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Forecast: "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(146, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Month: "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(318, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Measure:"
        '
        'txtForecastIdHidden
        '
        Me.txtForecastIdHidden.Location = New System.Drawing.Point(9, 87)
        Me.txtForecastIdHidden.Name = "txtForecastIdHidden"
        Me.txtForecastIdHidden.Size = New System.Drawing.Size(62, 20)
        Me.txtForecastIdHidden.TabIndex = 12
        Me.txtForecastIdHidden.Visible = False
        '
        'txtForecastPathHidden
        '
        Me.txtForecastPathHidden.Location = New System.Drawing.Point(35, 48)
        Me.txtForecastPathHidden.Name = "txtForecastPathHidden"
        Me.txtForecastPathHidden.Size = New System.Drawing.Size(20, 20)
        Me.txtForecastPathHidden.TabIndex = 15
        Me.txtForecastPathHidden.Visible = False
        '
        'pnlHeaderLeft
        '
        Me.pnlHeaderLeft.Controls.Add(Me.llOpenThisForecast)
        Me.pnlHeaderLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeaderLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeaderLeft.Name = "pnlHeaderLeft"
        Me.pnlHeaderLeft.Size = New System.Drawing.Size(497, 28)
        Me.pnlHeaderLeft.TabIndex = 0
        '
        'llOpenThisForecast
        '
        Me.llOpenThisForecast.AutoSize = True
        Me.llOpenThisForecast.BackColor = System.Drawing.Color.Transparent
        Me.llOpenThisForecast.Location = New System.Drawing.Point(378, 8)
        Me.llOpenThisForecast.Name = "llOpenThisForecast"
        Me.llOpenThisForecast.Size = New System.Drawing.Size(108, 13)
        Me.llOpenThisForecast.TabIndex = 0
        Me.llOpenThisForecast.TabStop = True
        Me.llOpenThisForecast.Text = "Go to this forecast..."
        '
        'pnlTopRight
        '
        Me.pnlTopRight.Controls.Add(Me.PieChart)
        Me.pnlTopRight.Controls.Add(Me.Panel7)
        Me.pnlTopRight.Controls.Add(Me.pnlHeaderRight)
        Me.pnlTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTopRight.Location = New System.Drawing.Point(505, 72)
        Me.pnlTopRight.Name = "pnlTopRight"
        Me.pnlTopRight.Size = New System.Drawing.Size(621, 388)
        Me.pnlTopRight.TabIndex = 7
        '
        'PieChart
        '
        Me.PieChart.AppearanceName = "Chameleon"
        Me.PieChart.BorderOptions.Visible = False
        SimpleDiagram3D1.RotationMatrixSerializable = "0.979862515988368;0.128965611432176;0.152437924509894;0;-0.012607719455426;0.801874001519772;-0.597360135175439;0;-0.199274923588223;0.583408910417562;0.787352238883154;0;0;0;0;1"
        Me.PieChart.Diagram = SimpleDiagram3D1
        Me.PieChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PieChart.FillStyle.FillMode = DevExpress.XtraCharts.FillMode.Gradient
        RectangleGradientFillOptions1.Color2 = System.Drawing.Color.White
        Me.PieChart.FillStyle.Options = RectangleGradientFillOptions1
        Me.PieChart.Location = New System.Drawing.Point(0, 79)
        Me.PieChart.Name = "PieChart"
        Pie3DSeriesLabel3.Antialiasing = True
        Pie3DSeriesLabel3.Border.Visible = False
        Pie3DSeriesLabel3.LineVisible = True
        Series7.Label = Pie3DSeriesLabel3
        Series7.Name = "Series 1"
        Series7.View = Pie3DSeriesView3
        Me.PieChart.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series7}
        Pie3DSeriesLabel4.LineVisible = True
        Me.PieChart.SeriesTemplate.Label = Pie3DSeriesLabel4
        Me.PieChart.SeriesTemplate.View = Pie3DSeriesView4
        Me.PieChart.Size = New System.Drawing.Size(621, 309)
        Me.PieChart.TabIndex = 3
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cboPieMeasure)
        Me.Panel7.Controls.Add(Me.lblPieChartMessage)
        Me.Panel7.Controls.Add(Me.cboDimension)
        Me.Panel7.Controls.Add(Me.Label9)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 28)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(621, 51)
        Me.Panel7.TabIndex = 2
        '
        'cboPieMeasure
        '
        Me.cboPieMeasure.EditValue = "Forecast"
        Me.cboPieMeasure.Location = New System.Drawing.Point(300, 4)
        Me.cboPieMeasure.Name = "cboPieMeasure"
        Me.cboPieMeasure.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPieMeasure.Properties.Items.AddRange(New Object() {"Forecast", "Actuals"})
        Me.cboPieMeasure.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboPieMeasure.Size = New System.Drawing.Size(95, 20)
        Me.cboPieMeasure.TabIndex = 13
        '
        'lblPieChartMessage
        '
        Me.lblPieChartMessage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblPieChartMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPieChartMessage.Location = New System.Drawing.Point(0, 33)
        Me.lblPieChartMessage.Name = "lblPieChartMessage"
        Me.lblPieChartMessage.Size = New System.Drawing.Size(621, 18)
        Me.lblPieChartMessage.TabIndex = 12
        Me.lblPieChartMessage.Text = "{message}"
        Me.lblPieChartMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboDimension
        '
        Me.cboDimension.EditValue = ""
        Me.cboDimension.Location = New System.Drawing.Point(82, 4)
        Me.cboDimension.Name = "cboDimension"
        Me.cboDimension.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDimension.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDimension.Size = New System.Drawing.Size(151, 20)
        Me.cboDimension.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Dimension: "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(245, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Measure: "
        '
        'pnlHeaderRight
        '
        Me.pnlHeaderRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeaderRight.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeaderRight.Name = "pnlHeaderRight"
        Me.pnlHeaderRight.Size = New System.Drawing.Size(621, 28)
        Me.pnlHeaderRight.TabIndex = 1
        '
        'SplitterControl2
        '
        Me.SplitterControl2.Location = New System.Drawing.Point(505, 72)
        Me.SplitterControl2.Name = "SplitterControl2"
        Me.SplitterControl2.Size = New System.Drawing.Size(6, 388)
        Me.SplitterControl2.TabIndex = 8
        Me.SplitterControl2.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'llHide
        '
        Me.llHide.AutoSize = True
        Me.llHide.Location = New System.Drawing.Point(198, 9)
        Me.llHide.Name = "llHide"
        Me.llHide.Size = New System.Drawing.Size(28, 13)
        Me.llHide.TabIndex = 2
        Me.llHide.TabStop = True
        Me.llHide.Text = "Hide"
        Me.ToolTipController1.SetToolTip(Me.llHide, "Hide this header to create more screen space")
        '
        'ForecastStartPage
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1134, 836)
        Me.Controls.Add(Me.SplitterControl2)
        Me.Controls.Add(Me.pnlTopRight)
        Me.Controls.Add(Me.pnlLeftTopMain)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.pnlBottomChart)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ForecastStartPage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Start Page"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.HeaderPanel.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.chkAutoRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottomChart.ResumeLayout(False)
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.cboCustomer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeftTopMain.ResumeLayout(False)
        CType(Me.grdConsumption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.cboTimeRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMeasure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtForecastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtForecastIdHidden.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtForecastPathHidden.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeaderLeft.ResumeLayout(False)
        Me.pnlHeaderLeft.PerformLayout()
        Me.pnlTopRight.ResumeLayout(False)
        CType(SimpleDiagram3D1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.cboPieMeasure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDimension.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomChart As System.Windows.Forms.Panel
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents pnlLeftTopMain As System.Windows.Forms.Panel
    Friend WithEvents pnlTopRight As System.Windows.Forms.Panel
    Friend WithEvents pnlHeaderLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlHeaderRight As System.Windows.Forms.Panel
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnForecastEllipse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtForecastName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grdConsumption As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cboMeasure As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboMonth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboYear As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtForecastIdHidden As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboTimeRange As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents txtForecastPathHidden As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gcCustomer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcForecast As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcHistory As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcConsumed As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bwPercentConsumedGrid As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkAutoRefresh As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PieChart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cboDimension As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Chart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents bwBottomChart As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents cboCustomer As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents bwPieChart As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblPieChartMessage As System.Windows.Forms.Label
    Friend WithEvents llOpenThisForecast As System.Windows.Forms.LinkLabel
    Friend WithEvents cboPieMeasure As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents llHide As System.Windows.Forms.LinkLabel
End Class
