<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VMIItemLocMatchAnalysis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VMIItemLocMatchAnalysis))
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblPercentComplete = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.llRefresh = New System.Windows.Forms.LinkLabel()
        Me.llExport = New System.Windows.Forms.LinkLabel()
        Me.lblProcessDate = New System.Windows.Forms.Label()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblHeaderDescription = New System.Windows.Forms.Label()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.lblHeaderIcon = New System.Windows.Forms.Label()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.siDbConnectionStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.siStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.txtFullItemFilteredCount = New DevExpress.XtraBars.BarStaticItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpMatchAnalysis = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.pnlLoadingMatching = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grdFound = New DevExpress.XtraGrid.GridControl()
        Me.gvFound = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcFoundItemNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcFoundLocation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblMatchingCount = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlLoadingNotMatching = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grdNotFound = New DevExpress.XtraGrid.GridControl()
        Me.gvMissing = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcMissingItemNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcMissingLocation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblNotMatchingCount = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tpShowItemLocation = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlLoadingFullList = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grdFullList = New DevExpress.XtraGrid.GridControl()
        Me.gvFullList = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.gcFoundActive = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcFoundSeasonal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcMissingActive = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcMissingSeasonal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpMatchAnalysis.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.pnlLoadingMatching.SuspendLayout()
        CType(Me.grdFound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.pnlLoadingNotMatching.SuspendLayout()
        CType(Me.grdNotFound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMissing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.tpShowItemLocation.SuspendLayout()
        Me.pnlLoadingFullList.SuspendLayout()
        CType(Me.grdFullList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFullList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblPercentComplete)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Controls.Add(Me.lblProcessDate)
        Me.Panel3.Controls.Add(Me.lblCustomer)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lblHeaderDescription)
        Me.Panel3.Controls.Add(Me.lblHeaderText)
        Me.Panel3.Controls.Add(Me.lblHeaderIcon)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1008, 71)
        Me.Panel3.TabIndex = 8
        '
        'lblPercentComplete
        '
        Me.lblPercentComplete.AutoSize = True
        Me.lblPercentComplete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPercentComplete.ForeColor = System.Drawing.Color.Green
        Me.lblPercentComplete.Location = New System.Drawing.Point(606, 48)
        Me.lblPercentComplete.Name = "lblPercentComplete"
        Me.lblPercentComplete.Size = New System.Drawing.Size(65, 13)
        Me.lblPercentComplete.TabIndex = 9
        Me.lblPercentComplete.Text = "{99.51%}"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(486, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Percent Complete: "
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.llRefresh)
        Me.Panel8.Controls.Add(Me.llExport)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(836, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(172, 71)
        Me.Panel8.TabIndex = 7
        '
        'llRefresh
        '
        Me.llRefresh.AutoSize = True
        Me.llRefresh.Location = New System.Drawing.Point(5, 49)
        Me.llRefresh.Name = "llRefresh"
        Me.llRefresh.Size = New System.Drawing.Size(45, 13)
        Me.llRefresh.TabIndex = 1
        Me.llRefresh.TabStop = True
        Me.llRefresh.Text = "Refresh"
        '
        'llExport
        '
        Me.llExport.AutoSize = True
        Me.llExport.Location = New System.Drawing.Point(82, 49)
        Me.llExport.Name = "llExport"
        Me.llExport.Size = New System.Drawing.Size(80, 13)
        Me.llExport.TabIndex = 0
        Me.llExport.TabStop = True
        Me.llExport.Text = "Export to Excel"
        '
        'lblProcessDate
        '
        Me.lblProcessDate.AutoSize = True
        Me.lblProcessDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblProcessDate.ForeColor = System.Drawing.Color.Green
        Me.lblProcessDate.Location = New System.Drawing.Point(372, 48)
        Me.lblProcessDate.Name = "lblProcessDate"
        Me.lblProcessDate.Size = New System.Drawing.Size(95, 13)
        Me.lblProcessDate.TabIndex = 6
        Me.lblProcessDate.Text = "{Process Date}"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCustomer.ForeColor = System.Drawing.Color.Green
        Me.lblCustomer.Location = New System.Drawing.Point(144, 48)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(76, 13)
        Me.lblCustomer.TabIndex = 5
        Me.lblCustomer.Text = "{Customer}"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(282, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Process Date:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(70, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Customer: "
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.Location = New System.Drawing.Point(70, 26)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(601, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "This screen gives you the opportunity to view and analyze Item / Location matches" & _
            " to understand ""what hasn't come in yet"""
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(70, 8)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(207, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "VMI - Item / Location Match Analysis"
        '
        'lblHeaderIcon
        '
        Me.lblHeaderIcon.Image = CType(resources.GetObject("lblHeaderIcon.Image"), System.Drawing.Image)
        Me.lblHeaderIcon.Location = New System.Drawing.Point(6, 1)
        Me.lblHeaderIcon.Name = "lblHeaderIcon"
        Me.lblHeaderIcon.Size = New System.Drawing.Size(50, 50)
        Me.lblHeaderIcon.TabIndex = 0
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.siDbConnectionStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.siStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.txtFullItemFilteredCount)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'siDbConnectionStatus
        '
        Me.siDbConnectionStatus.Caption = "Connected"
        Me.siDbConnectionStatus.Id = 0
        Me.siDbConnectionStatus.Name = "siDbConnectionStatus"
        Me.siDbConnectionStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'siStatus
        '
        Me.siStatus.Caption = "Status"
        Me.siStatus.Id = 1
        Me.siStatus.Name = "siStatus"
        Me.siStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'txtFullItemFilteredCount
        '
        Me.txtFullItemFilteredCount.Caption = "# of ##"
        Me.txtFullItemFilteredCount.Id = 2
        Me.txtFullItemFilteredCount.Name = "txtFullItemFilteredCount"
        Me.txtFullItemFilteredCount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.siDbConnectionStatus, Me.siStatus, Me.txtFullItemFilteredCount})
        Me.BarManager1.MaxItemId = 3
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1008, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 705)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1008, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 705)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1008, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 705)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 71)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(6, 634)
        Me.Panel1.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(1002, 71)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(6, 634)
        Me.Panel2.TabIndex = 14
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(6, 71)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpMatchAnalysis
        Me.XtraTabControl1.Size = New System.Drawing.Size(996, 634)
        Me.XtraTabControl1.TabIndex = 15
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpMatchAnalysis, Me.tpShowItemLocation})
        '
        'tpMatchAnalysis
        '
        Me.tpMatchAnalysis.Controls.Add(Me.SplitContainerControl1)
        Me.tpMatchAnalysis.Name = "tpMatchAnalysis"
        Me.tpMatchAnalysis.Size = New System.Drawing.Size(990, 608)
        Me.tpMatchAnalysis.Text = "Item / Location Match Analysis"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.pnlLoadingMatching)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.grdFound)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.Panel4)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.pnlLoadingNotMatching)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.grdNotFound)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.Panel5)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(990, 608)
        Me.SplitContainerControl1.SplitterPosition = 482
        Me.SplitContainerControl1.TabIndex = 0
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'pnlLoadingMatching
        '
        Me.pnlLoadingMatching.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.pnlLoadingMatching.Controls.Add(Me.Label7)
        Me.pnlLoadingMatching.Controls.Add(Me.Label5)
        Me.pnlLoadingMatching.Location = New System.Drawing.Point(80, 141)
        Me.pnlLoadingMatching.Name = "pnlLoadingMatching"
        Me.pnlLoadingMatching.Size = New System.Drawing.Size(269, 94)
        Me.pnlLoadingMatching.TabIndex = 2
        Me.pnlLoadingMatching.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Gray
        Me.Label7.Location = New System.Drawing.Point(10, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(252, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "(This could take a few moments, please be patient)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(101, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Loading...."
        '
        'grdFound
        '
        Me.grdFound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFound.Location = New System.Drawing.Point(0, 42)
        Me.grdFound.MainView = Me.gvFound
        Me.grdFound.MenuManager = Me.BarManager1
        Me.grdFound.Name = "grdFound"
        Me.grdFound.Size = New System.Drawing.Size(482, 566)
        Me.grdFound.TabIndex = 1
        Me.grdFound.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFound})
        '
        'gvFound
        '
        Me.gvFound.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcFoundItemNumber, Me.gcFoundLocation, Me.gcFoundActive, Me.gcFoundSeasonal})
        Me.gvFound.GridControl = Me.grdFound
        Me.gvFound.Name = "gvFound"
        '
        'gcFoundItemNumber
        '
        Me.gcFoundItemNumber.Caption = "Item Number"
        Me.gcFoundItemNumber.FieldName = "ITEM_NUMBER"
        Me.gcFoundItemNumber.Name = "gcFoundItemNumber"
        Me.gcFoundItemNumber.OptionsColumn.AllowEdit = False
        Me.gcFoundItemNumber.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.gcFoundItemNumber.OptionsColumn.AllowShowHide = False
        Me.gcFoundItemNumber.OptionsColumn.ReadOnly = True
        Me.gcFoundItemNumber.Visible = True
        Me.gcFoundItemNumber.VisibleIndex = 0
        '
        'gcFoundLocation
        '
        Me.gcFoundLocation.Caption = "Location"
        Me.gcFoundLocation.FieldName = "VMI_LOCATION"
        Me.gcFoundLocation.Name = "gcFoundLocation"
        Me.gcFoundLocation.OptionsColumn.AllowEdit = False
        Me.gcFoundLocation.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.gcFoundLocation.OptionsColumn.AllowShowHide = False
        Me.gcFoundLocation.OptionsColumn.ReadOnly = True
        Me.gcFoundLocation.Visible = True
        Me.gcFoundLocation.VisibleIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblMatchingCount)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(482, 42)
        Me.Panel4.TabIndex = 0
        '
        'lblMatchingCount
        '
        Me.lblMatchingCount.AutoSize = True
        Me.lblMatchingCount.Location = New System.Drawing.Point(12, 24)
        Me.lblMatchingCount.Name = "lblMatchingCount"
        Me.lblMatchingCount.Size = New System.Drawing.Size(49, 13)
        Me.lblMatchingCount.TabIndex = 0
        Me.lblMatchingCount.Text = "Count: 0"
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(282, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 42)
        Me.Panel6.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(11, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(191, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Matching Item / Locations"
        '
        'pnlLoadingNotMatching
        '
        Me.pnlLoadingNotMatching.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.pnlLoadingNotMatching.Controls.Add(Me.Label8)
        Me.pnlLoadingNotMatching.Controls.Add(Me.Label9)
        Me.pnlLoadingNotMatching.Location = New System.Drawing.Point(103, 141)
        Me.pnlLoadingNotMatching.Name = "pnlLoadingNotMatching"
        Me.pnlLoadingNotMatching.Size = New System.Drawing.Size(269, 94)
        Me.pnlLoadingNotMatching.TabIndex = 3
        Me.pnlLoadingNotMatching.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(10, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(252, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "(This could take a few moments, please be patient)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(101, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Loading...."
        '
        'grdNotFound
        '
        Me.grdNotFound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdNotFound.Location = New System.Drawing.Point(0, 42)
        Me.grdNotFound.MainView = Me.gvMissing
        Me.grdNotFound.MenuManager = Me.BarManager1
        Me.grdNotFound.Name = "grdNotFound"
        Me.grdNotFound.Size = New System.Drawing.Size(503, 566)
        Me.grdNotFound.TabIndex = 2
        Me.grdNotFound.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMissing})
        '
        'gvMissing
        '
        Me.gvMissing.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcMissingItemNumber, Me.gcMissingLocation, Me.gcMissingActive, Me.gcMissingSeasonal})
        Me.gvMissing.GridControl = Me.grdNotFound
        Me.gvMissing.Name = "gvMissing"
        '
        'gcMissingItemNumber
        '
        Me.gcMissingItemNumber.Caption = "Item Number"
        Me.gcMissingItemNumber.FieldName = "ITEM_NUMBER"
        Me.gcMissingItemNumber.Name = "gcMissingItemNumber"
        Me.gcMissingItemNumber.OptionsColumn.AllowEdit = False
        Me.gcMissingItemNumber.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.gcMissingItemNumber.OptionsColumn.AllowShowHide = False
        Me.gcMissingItemNumber.OptionsColumn.ReadOnly = True
        Me.gcMissingItemNumber.Visible = True
        Me.gcMissingItemNumber.VisibleIndex = 0
        '
        'gcMissingLocation
        '
        Me.gcMissingLocation.Caption = "Location"
        Me.gcMissingLocation.FieldName = "VMI_LOCATION"
        Me.gcMissingLocation.Name = "gcMissingLocation"
        Me.gcMissingLocation.OptionsColumn.AllowEdit = False
        Me.gcMissingLocation.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.gcMissingLocation.OptionsColumn.AllowShowHide = False
        Me.gcMissingLocation.OptionsColumn.ReadOnly = True
        Me.gcMissingLocation.Visible = True
        Me.gcMissingLocation.VisibleIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblNotMatchingCount)
        Me.Panel5.Controls.Add(Me.Panel7)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(503, 42)
        Me.Panel5.TabIndex = 1
        '
        'lblNotMatchingCount
        '
        Me.lblNotMatchingCount.AutoSize = True
        Me.lblNotMatchingCount.Location = New System.Drawing.Point(15, 24)
        Me.lblNotMatchingCount.Name = "lblNotMatchingCount"
        Me.lblNotMatchingCount.Size = New System.Drawing.Size(49, 13)
        Me.lblNotMatchingCount.TabIndex = 3
        Me.lblNotMatchingCount.Text = "Count: 0"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(303, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(200, 42)
        Me.Panel7.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(13, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Item / Locations Not Found"
        '
        'tpShowItemLocation
        '
        Me.tpShowItemLocation.Controls.Add(Me.pnlLoadingFullList)
        Me.tpShowItemLocation.Controls.Add(Me.grdFullList)
        Me.tpShowItemLocation.Name = "tpShowItemLocation"
        Me.tpShowItemLocation.Size = New System.Drawing.Size(863, 447)
        Me.tpShowItemLocation.Text = "Full Item / Location List"
        '
        'pnlLoadingFullList
        '
        Me.pnlLoadingFullList.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(195, Byte), Integer))
        Me.pnlLoadingFullList.Controls.Add(Me.Label10)
        Me.pnlLoadingFullList.Controls.Add(Me.Label11)
        Me.pnlLoadingFullList.Location = New System.Drawing.Point(314, 165)
        Me.pnlLoadingFullList.Name = "pnlLoadingFullList"
        Me.pnlLoadingFullList.Size = New System.Drawing.Size(269, 94)
        Me.pnlLoadingFullList.TabIndex = 4
        Me.pnlLoadingFullList.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Gray
        Me.Label10.Location = New System.Drawing.Point(10, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(252, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "(This could take a few moments, please be patient)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(101, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Loading...."
        '
        'grdFullList
        '
        Me.grdFullList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFullList.Location = New System.Drawing.Point(0, 0)
        Me.grdFullList.MainView = Me.gvFullList
        Me.grdFullList.MenuManager = Me.BarManager1
        Me.grdFullList.Name = "grdFullList"
        Me.grdFullList.Size = New System.Drawing.Size(863, 447)
        Me.grdFullList.TabIndex = 0
        Me.grdFullList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFullList})
        '
        'gvFullList
        '
        Me.gvFullList.GridControl = Me.grdFullList
        Me.gvFullList.Name = "gvFullList"
        Me.gvFullList.OptionsBehavior.Editable = False
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'gcFoundActive
        '
        Me.gcFoundActive.Caption = "Active"
        Me.gcFoundActive.FieldName = "ACTIVE"
        Me.gcFoundActive.Name = "gcFoundActive"
        Me.gcFoundActive.OptionsColumn.AllowEdit = False
        Me.gcFoundActive.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.gcFoundActive.OptionsColumn.AllowShowHide = False
        Me.gcFoundActive.OptionsColumn.ReadOnly = True
        Me.gcFoundActive.Visible = True
        Me.gcFoundActive.VisibleIndex = 2
        '
        'gcFoundSeasonal
        '
        Me.gcFoundSeasonal.Caption = "Seasonal"
        Me.gcFoundSeasonal.FieldName = "SEASONAL"
        Me.gcFoundSeasonal.Name = "gcFoundSeasonal"
        Me.gcFoundSeasonal.OptionsColumn.AllowEdit = False
        Me.gcFoundSeasonal.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.gcFoundSeasonal.OptionsColumn.AllowShowHide = False
        Me.gcFoundSeasonal.OptionsColumn.ReadOnly = True
        Me.gcFoundSeasonal.Visible = True
        Me.gcFoundSeasonal.VisibleIndex = 3
        '
        'gcMissingActive
        '
        Me.gcMissingActive.Caption = "Active"
        Me.gcMissingActive.FieldName = "ACTIVE"
        Me.gcMissingActive.Name = "gcMissingActive"
        Me.gcMissingActive.OptionsColumn.AllowEdit = False
        Me.gcMissingActive.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.gcMissingActive.OptionsColumn.AllowShowHide = False
        Me.gcMissingActive.OptionsColumn.ReadOnly = True
        Me.gcMissingActive.Visible = True
        Me.gcMissingActive.VisibleIndex = 2
        '
        'gcMissingSeasonal
        '
        Me.gcMissingSeasonal.Caption = "Seasonal"
        Me.gcMissingSeasonal.FieldName = "SEASONAL"
        Me.gcMissingSeasonal.Name = "gcMissingSeasonal"
        Me.gcMissingSeasonal.OptionsColumn.AllowEdit = False
        Me.gcMissingSeasonal.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.gcMissingSeasonal.OptionsColumn.AllowShowHide = False
        Me.gcMissingSeasonal.OptionsColumn.ReadOnly = True
        Me.gcMissingSeasonal.Visible = True
        Me.gcMissingSeasonal.VisibleIndex = 3
        '
        'VMIItemLocMatchAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "VMIItemLocMatchAnalysis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Item / Location Match Analysis"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpMatchAnalysis.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.pnlLoadingMatching.ResumeLayout(False)
        Me.pnlLoadingMatching.PerformLayout()
        CType(Me.grdFound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlLoadingNotMatching.ResumeLayout(False)
        Me.pnlLoadingNotMatching.PerformLayout()
        CType(Me.grdNotFound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMissing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.tpShowItemLocation.ResumeLayout(False)
        Me.pnlLoadingFullList.ResumeLayout(False)
        Me.pnlLoadingFullList.PerformLayout()
        CType(Me.grdFullList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFullList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderDescription As System.Windows.Forms.Label
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents lblHeaderIcon As System.Windows.Forms.Label
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents siDbConnectionStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents siStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpMatchAnalysis As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpShowItemLocation As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents grdFullList As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFullList As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents grdFound As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFound As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcFoundItemNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFoundLocation As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdNotFound As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMissing As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcMissingItemNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMissingLocation As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblProcessDate As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents llExport As System.Windows.Forms.LinkLabel
    Friend WithEvents lblMatchingCount As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblNotMatchingCount As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblPercentComplete As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlLoadingMatching As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlLoadingNotMatching As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents llRefresh As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlLoadingFullList As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFullItemFilteredCount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents gcFoundActive As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFoundSeasonal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMissingActive As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMissingSeasonal As DevExpress.XtraGrid.Columns.GridColumn
End Class
