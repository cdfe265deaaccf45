Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatisticsReport
    Inherits System.Windows.Forms.Form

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
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SimpleDiagram3D1 As DevExpress.XtraCharts.SimpleDiagram3D = New DevExpress.XtraCharts.SimpleDiagram3D
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series
        Dim Pie3DSeriesLabel1 As DevExpress.XtraCharts.Pie3DSeriesLabel = New DevExpress.XtraCharts.Pie3DSeriesLabel
        Dim Pie3DSeriesView1 As DevExpress.XtraCharts.Pie3DSeriesView = New DevExpress.XtraCharts.Pie3DSeriesView
        Dim PiePointOptions1 As DevExpress.XtraCharts.PiePointOptions = New DevExpress.XtraCharts.PiePointOptions
        Dim Pie3DSeriesLabel2 As DevExpress.XtraCharts.Pie3DSeriesLabel = New DevExpress.XtraCharts.Pie3DSeriesLabel
        Dim Pie3DSeriesView2 As DevExpress.XtraCharts.Pie3DSeriesView = New DevExpress.XtraCharts.Pie3DSeriesView
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatisticsReport))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.SchedulerControl1 = New DevExpress.XtraScheduler.SchedulerControl
        Me.SchedulerStorage1 = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.LeftTopPanel = New System.Windows.Forms.Panel
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PiePanel = New System.Windows.Forms.Panel
        Me.RuntimeChart = New DevExpress.XtraCharts.ChartControl
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblTotalJobs = New System.Windows.Forms.Label
        Me.lblMoreThanTwenty = New System.Windows.Forms.Label
        Me.lblSixteenToTwenty = New System.Windows.Forms.Label
        Me.lblElevenToFifteen = New System.Windows.Forms.Label
        Me.lblSixToTen = New System.Windows.Forms.Label
        Me.lblTwoToFive = New System.Windows.Forms.Label
        Me.lblOneMinOrLess = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.AppDomainPanel = New System.Windows.Forms.Panel
        Me.cboAppDomains = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.RightTopPanel = New System.Windows.Forms.Panel
        Me.IssuesGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.llPrintTimeline = New System.Windows.Forms.LinkLabel
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.llRefresh = New System.Windows.Forms.LinkLabel
        Me.DatesPanel = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtTo = New DevExpress.XtraEditors.DateEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtFrom = New DevExpress.XtraEditors.DateEdit
        Me.BottomPanel.SuspendLayout()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerStorage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeftTopPanel.SuspendLayout()
        Me.PiePanel.SuspendLayout()
        CType(Me.RuntimeChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SimpleDiagram3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Pie3DSeriesView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.AppDomainPanel.SuspendLayout()
        Me.RightTopPanel.SuspendLayout()
        CType(Me.IssuesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.DatesPanel.SuspendLayout()
        CType(Me.dtTo.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.White
        Me.BottomPanel.Controls.Add(Me.SchedulerControl1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 542)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(835, 221)
        Me.ToolTipController1.SetSuperTip(Me.BottomPanel, Nothing)
        Me.BottomPanel.TabIndex = 0
        '
        'SchedulerControl1
        '
        Me.SchedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Timeline
        Me.SchedulerControl1.Appearance.Appointment.BackColor = System.Drawing.Color.Blue
        Me.SchedulerControl1.Appearance.Appointment.BackColor2 = System.Drawing.Color.White
        Me.SchedulerControl1.Appearance.Appointment.Options.UseBackColor = True
        Me.SchedulerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SchedulerControl1.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Resource
        Me.SchedulerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SchedulerControl1.LookAndFeel.SkinName = "Money Twins"
        Me.SchedulerControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SchedulerControl1.Name = "SchedulerControl1"
        Me.SchedulerControl1.OptionsBehavior.ShowRemindersForm = False
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentCopy = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentCreate = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentDelete = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentDrag = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentDragBetweenResources = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentEdit = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentMultiSelect = False
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentResize = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsCustomization.AllowDisplayAppointmentForm = DevExpress.XtraScheduler.AllowDisplayAppointmentForm.Always
        Me.SchedulerControl1.OptionsCustomization.AllowInplaceEditor = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsView.ResourceHeaders.RotateCaption = False
        Dim SchedulerColorSchema4 As DevExpress.XtraScheduler.SchedulerColorSchema = New DevExpress.XtraScheduler.SchedulerColorSchema
        SchedulerColorSchema4.Cell = System.Drawing.Color.White
        SchedulerColorSchema4.CellBorder = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        SchedulerColorSchema4.CellBorderDark = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        SchedulerColorSchema4.CellLight = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        SchedulerColorSchema4.CellLightBorder = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        SchedulerColorSchema4.CellLightBorderDark = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SchedulerControl1.ResourceColorSchemas.Add(SchedulerColorSchema4)
        Me.SchedulerControl1.Size = New System.Drawing.Size(835, 221)
        Me.SchedulerControl1.Start = New Date(2007, 8, 30, 0, 0, 0, 0)
        Me.SchedulerControl1.Storage = Me.SchedulerStorage1
        Me.SchedulerControl1.TabIndex = 1
        Me.SchedulerControl1.Text = "SchedulerControl1"
        Me.SchedulerControl1.ToolTipController = Me.ToolTipController1
        Dim TimeRuler4 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Me.SchedulerControl1.Views.DayView.TimeRulers.Add(TimeRuler4)
        Me.SchedulerControl1.Views.TimelineView.Appearance.Appointment.BackColor = System.Drawing.Color.Blue
        Me.SchedulerControl1.Views.TimelineView.Appearance.Appointment.BackColor2 = System.Drawing.Color.White
        Me.SchedulerControl1.Views.TimelineView.Appearance.Appointment.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SchedulerControl1.Views.TimelineView.Appearance.Appointment.Options.UseBackColor = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.Options.UseTextOptions = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisWord
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.BackColor2 = System.Drawing.Color.White
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.BorderColor = System.Drawing.Color.White
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.Options.UseBackColor = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.Options.UseBorderColor = True
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.AppointmentHeight = 10
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.ContinueArrowDisplayType = DevExpress.XtraScheduler.AppointmentContinueArrowDisplayType.Auto
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.EndTimeVisibility = DevExpress.XtraScheduler.AppointmentTimeVisibility.Never
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.ShowRecurrence = False
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.ShowReminder = False
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.SnapToCellsMode = DevExpress.XtraScheduler.AppointmentSnapToCellsMode.Never
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.StartTimeVisibility = DevExpress.XtraScheduler.AppointmentTimeVisibility.Never
        Me.SchedulerControl1.Views.TimelineView.AppointmentDisplayOptions.TimeDisplayType = DevExpress.XtraScheduler.AppointmentTimeDisplayType.Clock
        Me.SchedulerControl1.Views.TimelineView.GroupSeparatorWidth = 1
        Me.SchedulerControl1.Views.TimelineView.ResourcesPerPage = 15
        Dim TimeScaleYear4 As DevExpress.XtraScheduler.TimeScaleYear = New DevExpress.XtraScheduler.TimeScaleYear
        TimeScaleYear4.Enabled = False
        Dim TimeScaleQuarter4 As DevExpress.XtraScheduler.TimeScaleQuarter = New DevExpress.XtraScheduler.TimeScaleQuarter
        TimeScaleQuarter4.Enabled = False
        Dim TimeScaleMonth4 As DevExpress.XtraScheduler.TimeScaleMonth = New DevExpress.XtraScheduler.TimeScaleMonth
        TimeScaleMonth4.Enabled = False
        Dim TimeScaleWeek4 As DevExpress.XtraScheduler.TimeScaleWeek = New DevExpress.XtraScheduler.TimeScaleWeek
        TimeScaleWeek4.Enabled = False
        Dim TimeScaleDay4 As DevExpress.XtraScheduler.TimeScaleDay = New DevExpress.XtraScheduler.TimeScaleDay
        TimeScaleDay4.DisplayFormat = "dddd, dd MMMM yyyy"
        Dim TimeScaleHour4 As DevExpress.XtraScheduler.TimeScaleHour = New DevExpress.XtraScheduler.TimeScaleHour
        TimeScaleHour4.Width = 30
        Dim TimeScaleFixedInterval4 As DevExpress.XtraScheduler.TimeScaleFixedInterval = New DevExpress.XtraScheduler.TimeScaleFixedInterval
        TimeScaleFixedInterval4.DisplayFormat = "mm"
        TimeScaleFixedInterval4.Width = 30
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleYear4)
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleQuarter4)
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleMonth4)
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleWeek4)
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleDay4)
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleHour4)
        Me.SchedulerControl1.Views.TimelineView.Scales.Add(TimeScaleFixedInterval4)
        Me.SchedulerControl1.Views.TimelineView.ShowMoreButtons = False
        Dim TimeRuler5 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Me.SchedulerControl1.Views.WorkWeekView.TimeRulers.Add(TimeRuler5)
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Gainsboro
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 538)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(835, 4)
        Me.ToolTipController1.SetSuperTip(Me.Splitter1, Nothing)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'LeftTopPanel
        '
        Me.LeftTopPanel.BackColor = System.Drawing.Color.White
        Me.LeftTopPanel.Controls.Add(Me.Splitter2)
        Me.LeftTopPanel.Controls.Add(Me.PiePanel)
        Me.LeftTopPanel.Controls.Add(Me.Label13)
        Me.LeftTopPanel.Controls.Add(Me.Panel3)
        Me.LeftTopPanel.Controls.Add(Me.lblTotalJobs)
        Me.LeftTopPanel.Controls.Add(Me.lblMoreThanTwenty)
        Me.LeftTopPanel.Controls.Add(Me.lblSixteenToTwenty)
        Me.LeftTopPanel.Controls.Add(Me.lblElevenToFifteen)
        Me.LeftTopPanel.Controls.Add(Me.lblSixToTen)
        Me.LeftTopPanel.Controls.Add(Me.lblTwoToFive)
        Me.LeftTopPanel.Controls.Add(Me.lblOneMinOrLess)
        Me.LeftTopPanel.Controls.Add(Me.Label9)
        Me.LeftTopPanel.Controls.Add(Me.Label8)
        Me.LeftTopPanel.Controls.Add(Me.Label7)
        Me.LeftTopPanel.Controls.Add(Me.Label6)
        Me.LeftTopPanel.Controls.Add(Me.Label5)
        Me.LeftTopPanel.Controls.Add(Me.Label4)
        Me.LeftTopPanel.Controls.Add(Me.Label3)
        Me.LeftTopPanel.Controls.Add(Me.AppDomainPanel)
        Me.LeftTopPanel.Controls.Add(Me.Label11)
        Me.LeftTopPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftTopPanel.Name = "LeftTopPanel"
        Me.LeftTopPanel.Size = New System.Drawing.Size(356, 538)
        Me.ToolTipController1.SetSuperTip(Me.LeftTopPanel, Nothing)
        Me.LeftTopPanel.TabIndex = 2
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.Gainsboro
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 302)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(356, 4)
        Me.ToolTipController1.SetSuperTip(Me.Splitter2, Nothing)
        Me.Splitter2.TabIndex = 21
        Me.Splitter2.TabStop = False
        '
        'PiePanel
        '
        Me.PiePanel.Controls.Add(Me.RuntimeChart)
        Me.PiePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PiePanel.Location = New System.Drawing.Point(0, 306)
        Me.PiePanel.Name = "PiePanel"
        Me.PiePanel.Size = New System.Drawing.Size(356, 232)
        Me.ToolTipController1.SetSuperTip(Me.PiePanel, Nothing)
        Me.PiePanel.TabIndex = 20
        '
        'RuntimeChart
        '
        Me.RuntimeChart.AppearanceName = "Chameleon"
        Me.RuntimeChart.BorderOptions.Visible = False
        SimpleDiagram3D1.RotationMatrixSerializable = "0.993043899536133;-0.0963908135890961;-0.0676254034042358;0;0.0116579346358776;0.651994526386261;-0.758134722709656;0;0.11716877669096;0.752072334289551;0.648582816123962;0;0;0;0;1"
        Me.RuntimeChart.Diagram = SimpleDiagram3D1
        Me.RuntimeChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RuntimeChart.Location = New System.Drawing.Point(0, 0)
        Me.RuntimeChart.Name = "RuntimeChart"
        Me.RuntimeChart.PaletteName = "Mixed"
        PiePointOptions1.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
        PiePointOptions1.ValueNumericOptions.Precision = 0
        PiePointOptions1.HiddenSerializableString = "to be serialized"
        PiePointOptions1.PointView = DevExpress.XtraCharts.PointView.ArgumentAndValues
        Series1.PointOptions = PiePointOptions1
        Series1.PointOptionsTypeName = "PiePointOptions"
        Pie3DSeriesLabel1.Border.Visible = False
        Pie3DSeriesLabel1.HiddenSerializableString = "to be serialized"
        Series1.Label = Pie3DSeriesLabel1
        Series1.View = Pie3DSeriesView1
        Series1.ShowInLegend = False
        Series1.Name = "Series 1"
        Me.RuntimeChart.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1}
        Me.RuntimeChart.SeriesTemplate.PointOptionsTypeName = "PiePointOptions"
        Pie3DSeriesLabel2.HiddenSerializableString = "to be serialized"
        Pie3DSeriesLabel2.Visible = False
        Me.RuntimeChart.SeriesTemplate.Label = Pie3DSeriesLabel2
        Me.RuntimeChart.SeriesTemplate.View = Pie3DSeriesView2
        Me.RuntimeChart.SeriesTemplate.Visible = False
        Me.RuntimeChart.Size = New System.Drawing.Size(356, 232)
        Me.ToolTipController1.SetSuperTip(Me.RuntimeChart, Nothing)
        Me.RuntimeChart.TabIndex = 20
        '
        'Label13
        '
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.Location = New System.Drawing.Point(277, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Breakdown"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "This report shows all of the jobs than ran between the two specified dates.  It i" & _
            "ncludes only the ETL type jobs, Sequence jobs are not included. "
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.Label13, SuperToolTip1)
        Me.Label13.TabIndex = 19
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(356, 33)
        Me.ToolTipController1.SetSuperTip(Me.Panel3, Nothing)
        Me.Panel3.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(23, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(204, 16)
        Me.ToolTipController1.SetSuperTip(Me.Label10, Nothing)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "ETL job runtime breakdown: "
        '
        'lblTotalJobs
        '
        Me.lblTotalJobs.Location = New System.Drawing.Point(171, 224)
        Me.lblTotalJobs.Name = "lblTotalJobs"
        Me.lblTotalJobs.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblTotalJobs, Nothing)
        Me.lblTotalJobs.TabIndex = 16
        Me.lblTotalJobs.Text = "0"
        Me.lblTotalJobs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMoreThanTwenty
        '
        Me.lblMoreThanTwenty.Location = New System.Drawing.Point(171, 190)
        Me.lblMoreThanTwenty.Name = "lblMoreThanTwenty"
        Me.lblMoreThanTwenty.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblMoreThanTwenty, Nothing)
        Me.lblMoreThanTwenty.TabIndex = 15
        Me.lblMoreThanTwenty.Text = "0"
        Me.lblMoreThanTwenty.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSixteenToTwenty
        '
        Me.lblSixteenToTwenty.Location = New System.Drawing.Point(171, 166)
        Me.lblSixteenToTwenty.Name = "lblSixteenToTwenty"
        Me.lblSixteenToTwenty.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblSixteenToTwenty, Nothing)
        Me.lblSixteenToTwenty.TabIndex = 14
        Me.lblSixteenToTwenty.Text = "0"
        Me.lblSixteenToTwenty.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblElevenToFifteen
        '
        Me.lblElevenToFifteen.Location = New System.Drawing.Point(171, 142)
        Me.lblElevenToFifteen.Name = "lblElevenToFifteen"
        Me.lblElevenToFifteen.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblElevenToFifteen, Nothing)
        Me.lblElevenToFifteen.TabIndex = 13
        Me.lblElevenToFifteen.Text = "0"
        Me.lblElevenToFifteen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSixToTen
        '
        Me.lblSixToTen.Location = New System.Drawing.Point(171, 120)
        Me.lblSixToTen.Name = "lblSixToTen"
        Me.lblSixToTen.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblSixToTen, Nothing)
        Me.lblSixToTen.TabIndex = 12
        Me.lblSixToTen.Text = "0"
        Me.lblSixToTen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTwoToFive
        '
        Me.lblTwoToFive.Location = New System.Drawing.Point(171, 97)
        Me.lblTwoToFive.Name = "lblTwoToFive"
        Me.lblTwoToFive.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblTwoToFive, Nothing)
        Me.lblTwoToFive.TabIndex = 11
        Me.lblTwoToFive.Text = "0"
        Me.lblTwoToFive.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOneMinOrLess
        '
        Me.lblOneMinOrLess.Location = New System.Drawing.Point(171, 74)
        Me.lblOneMinOrLess.Name = "lblOneMinOrLess"
        Me.lblOneMinOrLess.Size = New System.Drawing.Size(64, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblOneMinOrLess, Nothing)
        Me.lblOneMinOrLess.TabIndex = 10
        Me.lblOneMinOrLess.Text = "0"
        Me.lblOneMinOrLess.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 190)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "More than 20 minutes: "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label8, Nothing)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total Jobs: "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label7, Nothing)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "16 - 20 minutes: "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label6, Nothing)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "11 - 15 minutes: "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label5, Nothing)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "6 - 10 minutes: "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label4, Nothing)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "2 - 5 minutes: "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label3, Nothing)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "1 minute or less: "
        '
        'AppDomainPanel
        '
        Me.AppDomainPanel.Controls.Add(Me.cboAppDomains)
        Me.AppDomainPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AppDomainPanel.Location = New System.Drawing.Point(0, 0)
        Me.AppDomainPanel.Name = "AppDomainPanel"
        Me.AppDomainPanel.Size = New System.Drawing.Size(356, 33)
        Me.ToolTipController1.SetSuperTip(Me.AppDomainPanel, Nothing)
        Me.AppDomainPanel.TabIndex = 0
        '
        'cboAppDomains
        '
        Me.cboAppDomains.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppDomains.FormattingEnabled = True
        Me.cboAppDomains.Location = New System.Drawing.Point(9, 6)
        Me.cboAppDomains.Name = "cboAppDomains"
        Me.cboAppDomains.Size = New System.Drawing.Size(298, 21)
        Me.ToolTipController1.SetSuperTip(Me.cboAppDomains, Nothing)
        Me.cboAppDomains.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(23, 203)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(247, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label11, Nothing)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "________________________________________"
        '
        'RightTopPanel
        '
        Me.RightTopPanel.BackColor = System.Drawing.Color.White
        Me.RightTopPanel.Controls.Add(Me.IssuesGrid)
        Me.RightTopPanel.Controls.Add(Me.Panel4)
        Me.RightTopPanel.Controls.Add(Me.Splitter3)
        Me.RightTopPanel.Controls.Add(Me.Panel2)
        Me.RightTopPanel.Controls.Add(Me.Panel1)
        Me.RightTopPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightTopPanel.Location = New System.Drawing.Point(356, 0)
        Me.RightTopPanel.Name = "RightTopPanel"
        Me.RightTopPanel.Size = New System.Drawing.Size(479, 538)
        Me.ToolTipController1.SetSuperTip(Me.RightTopPanel, Nothing)
        Me.RightTopPanel.TabIndex = 3
        '
        'IssuesGrid
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.IssuesGrid.DisplayLayout.Appearance = Appearance37
        Me.IssuesGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.IssuesGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.Color.White
        Appearance38.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.IssuesGrid.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.Color.Black
        Me.IssuesGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.IssuesGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.IssuesGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.IssuesGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.IssuesGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IssuesGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.IssuesGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.IssuesGrid.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.IssuesGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.IssuesGrid.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.IssuesGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.IssuesGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.IssuesGrid.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.IssuesGrid.DisplayLayout.Override.CellAppearance = Appearance44
        Me.IssuesGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.IssuesGrid.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.Color.White
        Appearance45.BackColor2 = System.Drawing.Color.White
        Me.IssuesGrid.DisplayLayout.Override.FixedHeaderAppearance = Appearance45
        Appearance31.FontData.BoldAsString = "True"
        Appearance31.FontData.SizeInPoints = 10.0!
        Me.IssuesGrid.DisplayLayout.Override.GroupByColumnHeaderAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.Color.White
        Appearance32.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Appearance32.FontData.BoldAsString = "True"
        Appearance32.FontData.SizeInPoints = 10.0!
        Me.IssuesGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.Color.White
        Appearance33.BackColor2 = System.Drawing.Color.White
        Appearance33.TextHAlignAsString = "Left"
        Me.IssuesGrid.DisplayLayout.Override.HeaderAppearance = Appearance33
        Me.IssuesGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.IssuesGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance34.BackColor = System.Drawing.Color.White
        Appearance34.BackColor2 = System.Drawing.Color.White
        Me.IssuesGrid.DisplayLayout.Override.HotTrackHeaderAppearance = Appearance34
        Appearance35.BackColor = System.Drawing.Color.White
        Appearance35.BackColor2 = System.Drawing.Color.White
        Me.IssuesGrid.DisplayLayout.Override.RowAlternateAppearance = Appearance35
        Appearance36.BackColor = System.Drawing.Color.White
        Appearance36.BackColor2 = System.Drawing.Color.White
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.IssuesGrid.DisplayLayout.Override.RowAppearance = Appearance36
        Appearance46.BackColor = System.Drawing.Color.White
        Appearance46.BackColor2 = System.Drawing.Color.White
        Me.IssuesGrid.DisplayLayout.Override.RowSelectorAppearance = Appearance46
        Appearance47.BackColor = System.Drawing.Color.White
        Appearance47.BackColor2 = System.Drawing.Color.White
        Me.IssuesGrid.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance47
        Me.IssuesGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.Color.White
        Appearance48.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.IssuesGrid.DisplayLayout.Override.SelectedRowAppearance = Appearance48
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.IssuesGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.IssuesGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.IssuesGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.IssuesGrid.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.IssuesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IssuesGrid.Location = New System.Drawing.Point(4, 66)
        Me.IssuesGrid.Name = "IssuesGrid"
        Me.IssuesGrid.Size = New System.Drawing.Size(475, 450)
        Me.ToolTipController1.SetSuperTip(Me.IssuesGrid, Nothing)
        Me.IssuesGrid.TabIndex = 3
        Me.IssuesGrid.Text = "UltraGrid1"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(4, 516)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(475, 22)
        Me.ToolTipController1.SetSuperTip(Me.Panel4, Nothing)
        Me.Panel4.TabIndex = 5
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.llPrintTimeline)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(252, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(223, 22)
        Me.ToolTipController1.SetSuperTip(Me.Panel5, Nothing)
        Me.Panel5.TabIndex = 4
        '
        'llPrintTimeline
        '
        Me.llPrintTimeline.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llPrintTimeline.BackColor = System.Drawing.Color.White
        Me.llPrintTimeline.Location = New System.Drawing.Point(95, 6)
        Me.llPrintTimeline.Name = "llPrintTimeline"
        Me.llPrintTimeline.Size = New System.Drawing.Size(119, 16)
        Me.ToolTipController1.SetSuperTip(Me.llPrintTimeline, Nothing)
        Me.llPrintTimeline.TabIndex = 3
        Me.llPrintTimeline.TabStop = True
        Me.llPrintTimeline.Text = "Export job status data"
        Me.llPrintTimeline.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Splitter3
        '
        Me.Splitter3.BackColor = System.Drawing.Color.LightGray
        Me.Splitter3.Location = New System.Drawing.Point(0, 66)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(4, 472)
        Me.ToolTipController1.SetSuperTip(Me.Splitter3, Nothing)
        Me.Splitter3.TabIndex = 4
        Me.Splitter3.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(479, 33)
        Me.ToolTipController1.SetSuperTip(Me.Panel2, Nothing)
        Me.Panel2.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 16)
        Me.ToolTipController1.SetSuperTip(Me.Label12, Nothing)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Potential issues:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.llRefresh)
        Me.Panel1.Controls.Add(Me.DatesPanel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 33)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 1
        '
        'llRefresh
        '
        Me.llRefresh.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llRefresh.BackColor = System.Drawing.Color.White
        Me.llRefresh.Location = New System.Drawing.Point(6, 9)
        Me.llRefresh.Name = "llRefresh"
        Me.llRefresh.Size = New System.Drawing.Size(108, 16)
        Me.ToolTipController1.SetSuperTip(Me.llRefresh, Nothing)
        Me.llRefresh.TabIndex = 2
        Me.llRefresh.TabStop = True
        Me.llRefresh.Text = "Refresh"
        '
        'DatesPanel
        '
        Me.DatesPanel.Controls.Add(Me.Label2)
        Me.DatesPanel.Controls.Add(Me.dtTo)
        Me.DatesPanel.Controls.Add(Me.Label1)
        Me.DatesPanel.Controls.Add(Me.dtFrom)
        Me.DatesPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.DatesPanel.Location = New System.Drawing.Point(157, 0)
        Me.DatesPanel.Name = "DatesPanel"
        Me.DatesPanel.Size = New System.Drawing.Size(322, 33)
        Me.ToolTipController1.SetSuperTip(Me.DatesPanel, Nothing)
        Me.DatesPanel.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(169, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label2, Nothing)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "To: "
        '
        'dtTo
        '
        Me.dtTo.EditValue = New Date(2007, 8, 31, 9, 15, 44, 203)
        Me.dtTo.Location = New System.Drawing.Point(198, 6)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtTo.Properties.LookAndFeel.SkinName = "The Asphalt World"
        Me.dtTo.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dtTo.Properties.LookAndFeel.UseWindowsXPTheme = True
        Me.dtTo.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtTo.Size = New System.Drawing.Size(100, 20)
        Me.dtTo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label1, Nothing)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "From: "
        '
        'dtFrom
        '
        Me.dtFrom.EditValue = New Date(2007, 8, 31, 9, 15, 6, 484)
        Me.dtFrom.Location = New System.Drawing.Point(55, 7)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtFrom.Properties.LookAndFeel.SkinName = "The Asphalt World"
        Me.dtFrom.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.dtFrom.Properties.LookAndFeel.UseWindowsXPTheme = True
        Me.dtFrom.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtFrom.Size = New System.Drawing.Size(100, 20)
        Me.dtFrom.TabIndex = 0
        '
        'StatisticsReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 763)
        Me.Controls.Add(Me.RightTopPanel)
        Me.Controls.Add(Me.LeftTopPanel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.BottomPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StatisticsReport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Statistics Report"
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerStorage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeftTopPanel.ResumeLayout(False)
        Me.LeftTopPanel.PerformLayout()
        Me.PiePanel.ResumeLayout(False)
        CType(SimpleDiagram3D1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Pie3DSeriesView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RuntimeChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.AppDomainPanel.ResumeLayout(False)
        Me.RightTopPanel.ResumeLayout(False)
        CType(Me.IssuesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.DatesPanel.ResumeLayout(False)
        Me.DatesPanel.PerformLayout()
        CType(Me.dtTo.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents SchedulerControl1 As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents SchedulerStorage1 As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents LeftTopPanel As System.Windows.Forms.Panel
    Friend WithEvents RightTopPanel As System.Windows.Forms.Panel
    Friend WithEvents AppDomainPanel As System.Windows.Forms.Panel
    Friend WithEvents cboAppDomains As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DatesPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTotalJobs As System.Windows.Forms.Label
    Friend WithEvents lblMoreThanTwenty As System.Windows.Forms.Label
    Friend WithEvents lblSixteenToTwenty As System.Windows.Forms.Label
    Friend WithEvents lblElevenToFifteen As System.Windows.Forms.Label
    Friend WithEvents lblSixToTen As System.Windows.Forms.Label
    Friend WithEvents lblTwoToFive As System.Windows.Forms.Label
    Friend WithEvents lblOneMinOrLess As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents IssuesGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PiePanel As System.Windows.Forms.Panel
    Friend WithEvents RuntimeChart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents llRefresh As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents llPrintTimeline As System.Windows.Forms.LinkLabel

End Class
