Partial Class VMIConsoleDetails
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VMIConsoleDetails))
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnReprocess = New DevExpress.XtraEditors.SimpleButton
        Me.imageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblProcessDateFilter = New System.Windows.Forms.Label
        Me.cboCustomers = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblGroupByName = New System.Windows.Forms.Label
        Me.btnRefresh = New DevExpress.XtraEditors.SimpleButton
        Me.lblHeaderDescription = New System.Windows.Forms.Label
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton
        Me.lblHeaderText = New System.Windows.Forms.Label
        Me.lblHeaderIcon = New System.Windows.Forms.Label
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.siDbConnectionStatus = New DevExpress.XtraBars.BarStaticItem
        Me.pg = New DevExpress.XtraBars.BarEditItem
        Me.repPG = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.siStatus = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pnlButtonBar = New System.Windows.Forms.Panel
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.grdDetail = New DevExpress.XtraGrid.GridControl
        Me.gvDetail = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcdPROCESS_ACTION = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdPROCESS_DATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdCUSTOMER_ID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdORIG_DUNS = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repdORIG_DUNS_COMBO = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcdVMI_LOCATION = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repdVMI_LOCATION_COMBO = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcdORIG_GTIN = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repdORIG_GTIN = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.gcdITEM_NUMBER = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repdITEM_NUMBER_COMBO = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcdQTY_QUALIFIER = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdQUANTITY = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdPO_START = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdPO_END = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdFILENAME = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdREC_ID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdREC_DATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.pnlBottomHeader = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.llViewEDIFile = New System.Windows.Forms.LinkLabel
        Me.llExportDetail = New System.Windows.Forms.LinkLabel
        Me.SplitterBottom = New DevExpress.XtraEditors.SplitterControl
        Me.pnlTopLeft = New System.Windows.Forms.Panel
        Me.grdHeader = New DevExpress.XtraGrid.GridControl
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSetToIgnore = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetToOverride = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetToReject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportHeaderData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShowAllData = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowOnlyInvalidData = New System.Windows.Forms.ToolStripMenuItem
        Me.gvHeader = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcPROCESS_ACTION = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repPROCESS_ACTION = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcPROCESS_DATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcCUSTOMER_ID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcORIG_DUNS = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repORIG_DUNS_COMBO = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcVMI_LOCATION = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repVMI_LOCATION_COMBO = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcORIG_GTIN = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repORIG_GTIN = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.gcITEM_NUMBER = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repITEM_NUMBER_COMBO = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcITEM_DESC = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_VALID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_VALID_VMI = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_VALID_ITEM = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_VALID_DUNS = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_DUPLICATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_ONHAND_ZERO = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_SHORT_SHIP = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_DISCONTINUED = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_NEG_QTY = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcREC_DATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcLoadId = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcFileLoadedDate = New DevExpress.XtraGrid.Columns.GridColumn
        Me.pnlTopLeftHeader = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.lblCounts = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.llShowOnlyInvalidData = New System.Windows.Forms.LinkLabel
        Me.llShowAllData = New System.Windows.Forms.LinkLabel
        Me.llExportHeader = New System.Windows.Forms.LinkLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.gcdFileLoadedDate = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdLoadDetailId = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdOverwrite = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcdLoadId = New DevExpress.XtraGrid.Columns.GridColumn
        Me.Panel3.SuspendLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.cboCustomers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.grdDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repdORIG_DUNS_COMBO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repdVMI_LOCATION_COMBO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repdORIG_GTIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repdITEM_NUMBER_COMBO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottomHeader.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlTopLeft.SuspendLayout()
        CType(Me.grdHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPROCESS_ACTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repORIG_DUNS_COMBO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repVMI_LOCATION_COMBO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repORIG_GTIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repITEM_NUMBER_COMBO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopLeftHeader.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.btnReprocess)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.lblHeaderDescription)
        Me.Panel3.Controls.Add(Me.btnSave)
        Me.Panel3.Controls.Add(Me.lblHeaderText)
        Me.Panel3.Controls.Add(Me.lblHeaderIcon)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1027, 82)
        Me.Panel3.TabIndex = 8
        '
        'btnReprocess
        '
        Me.btnReprocess.Appearance.Options.UseTextOptions = True
        Me.btnReprocess.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnReprocess.ImageIndex = 38
        Me.btnReprocess.ImageList = Me.imageCollection2
        Me.btnReprocess.Location = New System.Drawing.Point(174, 46)
        Me.btnReprocess.Name = "btnReprocess"
        Me.btnReprocess.Size = New System.Drawing.Size(116, 32)
        ToolTipTitleItem1.Text = "Reprocess this customer"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Click this button to submit a request to the server to reprocess and revalidate t" & _
            "his customers data."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.btnReprocess.SuperTip = SuperToolTip1
        Me.btnReprocess.TabIndex = 1
        Me.btnReprocess.Text = "Reprocess Now"
        '
        'imageCollection2
        '
        Me.imageCollection2.ImageStream = CType(resources.GetObject("imageCollection2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imageCollection2.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblProcessDateFilter)
        Me.Panel4.Controls.Add(Me.cboCustomers)
        Me.Panel4.Controls.Add(Me.lblGroupByName)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(747, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(280, 82)
        Me.Panel4.TabIndex = 4
        '
        'lblProcessDateFilter
        '
        Me.lblProcessDateFilter.AutoSize = True
        Me.lblProcessDateFilter.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblProcessDateFilter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblProcessDateFilter.Location = New System.Drawing.Point(12, 56)
        Me.lblProcessDateFilter.Name = "lblProcessDateFilter"
        Me.lblProcessDateFilter.Size = New System.Drawing.Size(41, 14)
        Me.lblProcessDateFilter.TabIndex = 5
        Me.lblProcessDateFilter.Text = "Date: "
        '
        'cboCustomers
        '
        Me.cboCustomers.Location = New System.Drawing.Point(15, 26)
        Me.cboCustomers.Name = "cboCustomers"
        Me.cboCustomers.Properties.AppearanceDisabled.BackColor = System.Drawing.Color.White
        Me.cboCustomers.Properties.AppearanceDisabled.Options.UseBackColor = True
        Me.cboCustomers.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.cboCustomers.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.cboCustomers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCustomers.Properties.ImmediatePopup = True
        Me.cboCustomers.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboCustomers.Size = New System.Drawing.Size(253, 20)
        Me.cboCustomers.TabIndex = 3
        '
        'lblGroupByName
        '
        Me.lblGroupByName.AutoSize = True
        Me.lblGroupByName.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblGroupByName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblGroupByName.Location = New System.Drawing.Point(12, 9)
        Me.lblGroupByName.Name = "lblGroupByName"
        Me.lblGroupByName.Size = New System.Drawing.Size(64, 14)
        Me.lblGroupByName.TabIndex = 4
        Me.lblGroupByName.Text = "Customers"
        '
        'btnRefresh
        '
        Me.btnRefresh.Appearance.Options.UseTextOptions = True
        Me.btnRefresh.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnRefresh.ImageIndex = 11
        Me.btnRefresh.ImageList = Me.imageCollection2
        Me.btnRefresh.Location = New System.Drawing.Point(312, 46)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 32)
        ToolTipTitleItem2.Text = "Refresh from the database"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "This button will force a refresh of the data from the database.  You will be prom" & _
            "pted to save if the current data has been modified."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.btnRefresh.SuperTip = SuperToolTip2
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.Location = New System.Drawing.Point(70, 26)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(480, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "This screen gives you the opportunity to manage the VMI data that has been staged" & _
            " in the system"
        '
        'btnSave
        '
        Me.btnSave.ImageIndex = 10
        Me.btnSave.ImageList = Me.imageCollection2
        Me.btnSave.Location = New System.Drawing.Point(73, 46)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 32)
        ToolTipTitleItem3.Text = "Save Changes"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Clicking this button will save the changes to the database."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Ctrl+S"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem5)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        Me.btnSave.SuperTip = SuperToolTip3
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(70, 8)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(132, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "VMI Data Management"
        '
        'lblHeaderIcon
        '
        Me.lblHeaderIcon.Image = CType(resources.GetObject("lblHeaderIcon.Image"), System.Drawing.Image)
        Me.lblHeaderIcon.Location = New System.Drawing.Point(6, 1)
        Me.lblHeaderIcon.Name = "lblHeaderIcon"
        Me.lblHeaderIcon.Size = New System.Drawing.Size(50, 50)
        Me.lblHeaderIcon.TabIndex = 0
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.siDbConnectionStatus, Me.pg, Me.siStatus})
        Me.BarManager1.MaxItemId = 3
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repPG})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.siDbConnectionStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.pg), New DevExpress.XtraBars.LinkPersistInfo(Me.siStatus)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'siDbConnectionStatus
        '
        Me.siDbConnectionStatus.Caption = CONNECTED_TEXT
        Me.siDbConnectionStatus.Id = 0
        Me.siDbConnectionStatus.Name = "siDbConnectionStatus"
        Me.siDbConnectionStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'pg
        '
        Me.pg.Edit = Me.repPG
        Me.pg.Id = 1
        Me.pg.Name = "pg"
        Me.pg.Width = 197
        '
        'repPG
        '
        Me.repPG.Name = "repPG"
        '
        'siStatus
        '
        Me.siStatus.Caption = "{siStatus}"
        Me.siStatus.Id = 2
        Me.siStatus.Name = "siStatus"
        Me.siStatus.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1027, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 713)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1027, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 713)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1027, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 713)
        '
        'pnlButtonBar
        '
        Me.pnlButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButtonBar.Location = New System.Drawing.Point(0, 82)
        Me.pnlButtonBar.Name = "pnlButtonBar"
        Me.pnlButtonBar.Size = New System.Drawing.Size(1027, 4)
        Me.pnlButtonBar.TabIndex = 13
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.grdDetail)
        Me.pnlBottom.Controls.Add(Me.pnlBottomHeader)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 398)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1027, 315)
        Me.pnlBottom.TabIndex = 14
        '
        'grdDetail
        '
        Me.grdDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdDetail.Location = New System.Drawing.Point(0, 25)
        Me.grdDetail.MainView = Me.gvDetail
        Me.grdDetail.MenuManager = Me.BarManager1
        Me.grdDetail.Name = "grdDetail"
        Me.grdDetail.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repdORIG_GTIN, Me.repdORIG_DUNS_COMBO, Me.repdVMI_LOCATION_COMBO, Me.repdITEM_NUMBER_COMBO})
        Me.grdDetail.Size = New System.Drawing.Size(1027, 290)
        Me.grdDetail.TabIndex = 2
        Me.grdDetail.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDetail})
        '
        'gvDetail
        '
        Me.gvDetail.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcdPROCESS_ACTION, Me.gcdPROCESS_DATE, Me.gcdCUSTOMER_ID, Me.gcdORIG_DUNS, Me.gcdVMI_LOCATION, Me.gcdORIG_GTIN, Me.gcdITEM_NUMBER, Me.gcdQTY_QUALIFIER, Me.gcdQUANTITY, Me.gcdPO_START, Me.gcdPO_END, Me.gcdFILENAME, Me.gcdREC_ID, Me.gcdREC_DATE, Me.gcdFileLoadedDate, Me.gcdLoadDetailId, Me.gcdOverwrite, Me.gcdLoadId})
        Me.gvDetail.GridControl = Me.grdDetail
        Me.gvDetail.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvDetail.Name = "gvDetail"
        Me.gvDetail.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDetail.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvDetail.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvDetail.OptionsFilter.AllowFilterEditor = False
        Me.gvDetail.OptionsFilter.AllowMRUFilterList = False
        Me.gvDetail.OptionsFind.AllowFindPanel = False
        Me.gvDetail.OptionsMenu.EnableColumnMenu = False
        Me.gvDetail.OptionsMenu.EnableFooterMenu = False
        Me.gvDetail.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvDetail.OptionsSelection.MultiSelect = True
        Me.gvDetail.OptionsView.ColumnAutoWidth = False
        Me.gvDetail.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDetail.OptionsView.ShowGroupPanel = False
        '
        'gcdPROCESS_ACTION
        '
        Me.gcdPROCESS_ACTION.AppearanceCell.ForeColor = System.Drawing.Color.DarkGray
        Me.gcdPROCESS_ACTION.AppearanceCell.Options.UseForeColor = True
        Me.gcdPROCESS_ACTION.Caption = "Action"
        Me.gcdPROCESS_ACTION.FieldName = "PROCESS_ACTION"
        Me.gcdPROCESS_ACTION.Name = "gcdPROCESS_ACTION"
        Me.gcdPROCESS_ACTION.OptionsColumn.AllowEdit = False
        Me.gcdPROCESS_ACTION.Visible = True
        Me.gcdPROCESS_ACTION.VisibleIndex = 0
        '
        'gcdPROCESS_DATE
        '
        Me.gcdPROCESS_DATE.Caption = "Date"
        Me.gcdPROCESS_DATE.FieldName = "PROCESS_DATE"
        Me.gcdPROCESS_DATE.Name = "gcdPROCESS_DATE"
        Me.gcdPROCESS_DATE.OptionsColumn.AllowEdit = False
        Me.gcdPROCESS_DATE.OptionsFilter.AllowAutoFilter = False
        Me.gcdPROCESS_DATE.OptionsFilter.AllowFilter = False
        Me.gcdPROCESS_DATE.Visible = True
        Me.gcdPROCESS_DATE.VisibleIndex = 1
        '
        'gcdCUSTOMER_ID
        '
        Me.gcdCUSTOMER_ID.Caption = "Customer"
        Me.gcdCUSTOMER_ID.FieldName = "CUSTOMER_ID"
        Me.gcdCUSTOMER_ID.Name = "gcdCUSTOMER_ID"
        Me.gcdCUSTOMER_ID.OptionsColumn.AllowEdit = False
        Me.gcdCUSTOMER_ID.OptionsFilter.AllowAutoFilter = False
        Me.gcdCUSTOMER_ID.OptionsFilter.AllowFilter = False
        Me.gcdCUSTOMER_ID.Visible = True
        Me.gcdCUSTOMER_ID.VisibleIndex = 2
        Me.gcdCUSTOMER_ID.Width = 89
        '
        'gcdORIG_DUNS
        '
        Me.gcdORIG_DUNS.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcdORIG_DUNS.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcdORIG_DUNS.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcdORIG_DUNS.AppearanceCell.Options.UseBackColor = True
        Me.gcdORIG_DUNS.Caption = "DUNS"
        Me.gcdORIG_DUNS.ColumnEdit = Me.repdORIG_DUNS_COMBO
        Me.gcdORIG_DUNS.FieldName = "ORIG_DUNS"
        Me.gcdORIG_DUNS.Name = "gcdORIG_DUNS"
        Me.gcdORIG_DUNS.OptionsFilter.AllowAutoFilter = False
        Me.gcdORIG_DUNS.OptionsFilter.AllowFilter = False
        Me.gcdORIG_DUNS.Visible = True
        Me.gcdORIG_DUNS.VisibleIndex = 3
        Me.gcdORIG_DUNS.Width = 95
        '
        'repdORIG_DUNS_COMBO
        '
        Me.repdORIG_DUNS_COMBO.AutoHeight = False
        Me.repdORIG_DUNS_COMBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repdORIG_DUNS_COMBO.MaxLength = 25
        Me.repdORIG_DUNS_COMBO.Name = "repdORIG_DUNS_COMBO"
        '
        'gcdVMI_LOCATION
        '
        Me.gcdVMI_LOCATION.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcdVMI_LOCATION.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcdVMI_LOCATION.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcdVMI_LOCATION.AppearanceCell.Options.UseBackColor = True
        Me.gcdVMI_LOCATION.Caption = "VMI Location"
        Me.gcdVMI_LOCATION.ColumnEdit = Me.repdVMI_LOCATION_COMBO
        Me.gcdVMI_LOCATION.FieldName = "VMI_LOCATION"
        Me.gcdVMI_LOCATION.Name = "gcdVMI_LOCATION"
        Me.gcdVMI_LOCATION.OptionsFilter.AllowAutoFilter = False
        Me.gcdVMI_LOCATION.OptionsFilter.AllowFilter = False
        Me.gcdVMI_LOCATION.Visible = True
        Me.gcdVMI_LOCATION.VisibleIndex = 4
        Me.gcdVMI_LOCATION.Width = 70
        '
        'repdVMI_LOCATION_COMBO
        '
        Me.repdVMI_LOCATION_COMBO.AutoHeight = False
        Me.repdVMI_LOCATION_COMBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repdVMI_LOCATION_COMBO.MaxLength = 25
        Me.repdVMI_LOCATION_COMBO.Name = "repdVMI_LOCATION_COMBO"
        '
        'gcdORIG_GTIN
        '
        Me.gcdORIG_GTIN.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcdORIG_GTIN.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcdORIG_GTIN.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcdORIG_GTIN.AppearanceCell.Options.UseBackColor = True
        Me.gcdORIG_GTIN.Caption = "VMI Item Code"
        Me.gcdORIG_GTIN.ColumnEdit = Me.repdORIG_GTIN
        Me.gcdORIG_GTIN.FieldName = "ORIG_GTIN"
        Me.gcdORIG_GTIN.Name = "gcdORIG_GTIN"
        Me.gcdORIG_GTIN.OptionsFilter.AllowAutoFilter = False
        Me.gcdORIG_GTIN.OptionsFilter.AllowFilter = False
        Me.gcdORIG_GTIN.Visible = True
        Me.gcdORIG_GTIN.VisibleIndex = 5
        Me.gcdORIG_GTIN.Width = 98
        '
        'repdORIG_GTIN
        '
        Me.repdORIG_GTIN.AutoHeight = False
        Me.repdORIG_GTIN.Name = "repdORIG_GTIN"
        '
        'gcdITEM_NUMBER
        '
        Me.gcdITEM_NUMBER.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcdITEM_NUMBER.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcdITEM_NUMBER.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcdITEM_NUMBER.AppearanceCell.Options.UseBackColor = True
        Me.gcdITEM_NUMBER.Caption = "Item Number"
        Me.gcdITEM_NUMBER.ColumnEdit = Me.repdITEM_NUMBER_COMBO
        Me.gcdITEM_NUMBER.FieldName = "ITEM_NUMBER"
        Me.gcdITEM_NUMBER.Name = "gcdITEM_NUMBER"
        Me.gcdITEM_NUMBER.OptionsFilter.AllowAutoFilter = False
        Me.gcdITEM_NUMBER.OptionsFilter.AllowFilter = False
        Me.gcdITEM_NUMBER.Visible = True
        Me.gcdITEM_NUMBER.VisibleIndex = 6
        Me.gcdITEM_NUMBER.Width = 87
        '
        'repdITEM_NUMBER_COMBO
        '
        Me.repdITEM_NUMBER_COMBO.AutoHeight = False
        Me.repdITEM_NUMBER_COMBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repdITEM_NUMBER_COMBO.MaxLength = 12
        Me.repdITEM_NUMBER_COMBO.Name = "repdITEM_NUMBER_COMBO"
        '
        'gcdQTY_QUALIFIER
        '
        Me.gcdQTY_QUALIFIER.Caption = "Activity"
        Me.gcdQTY_QUALIFIER.FieldName = "QTY_QUALIFIER"
        Me.gcdQTY_QUALIFIER.Name = "gcdQTY_QUALIFIER"
        Me.gcdQTY_QUALIFIER.OptionsColumn.AllowEdit = False
        Me.gcdQTY_QUALIFIER.OptionsFilter.AllowAutoFilter = False
        Me.gcdQTY_QUALIFIER.OptionsFilter.AllowFilter = False
        Me.gcdQTY_QUALIFIER.Visible = True
        Me.gcdQTY_QUALIFIER.VisibleIndex = 7
        Me.gcdQTY_QUALIFIER.Width = 80
        '
        'gcdQUANTITY
        '
        Me.gcdQUANTITY.Caption = "Quantity"
        Me.gcdQUANTITY.FieldName = "QUANTITY"
        Me.gcdQUANTITY.Name = "gcdQUANTITY"
        Me.gcdQUANTITY.OptionsColumn.AllowEdit = False
        Me.gcdQUANTITY.OptionsFilter.AllowAutoFilter = False
        Me.gcdQUANTITY.OptionsFilter.AllowFilter = False
        Me.gcdQUANTITY.Visible = True
        Me.gcdQUANTITY.VisibleIndex = 8
        '
        'gcdPO_START
        '
        Me.gcdPO_START.Caption = "PO Start"
        Me.gcdPO_START.FieldName = "PO_START"
        Me.gcdPO_START.Name = "gcdPO_START"
        Me.gcdPO_START.OptionsColumn.AllowEdit = False
        Me.gcdPO_START.OptionsFilter.AllowAutoFilter = False
        Me.gcdPO_START.OptionsFilter.AllowFilter = False
        Me.gcdPO_START.Visible = True
        Me.gcdPO_START.VisibleIndex = 9
        '
        'gcdPO_END
        '
        Me.gcdPO_END.Caption = "PO End"
        Me.gcdPO_END.FieldName = "PO_END"
        Me.gcdPO_END.Name = "gcdPO_END"
        Me.gcdPO_END.OptionsColumn.AllowEdit = False
        Me.gcdPO_END.OptionsFilter.AllowAutoFilter = False
        Me.gcdPO_END.OptionsFilter.AllowFilter = False
        Me.gcdPO_END.Visible = True
        Me.gcdPO_END.VisibleIndex = 10
        '
        'gcdFILENAME
        '
        Me.gcdFILENAME.Caption = "EDI File"
        Me.gcdFILENAME.FieldName = "FILENAME"
        Me.gcdFILENAME.Name = "gcdFILENAME"
        Me.gcdFILENAME.OptionsColumn.AllowEdit = False
        Me.gcdFILENAME.OptionsFilter.AllowAutoFilter = False
        Me.gcdFILENAME.OptionsFilter.AllowFilter = False
        Me.gcdFILENAME.Visible = True
        Me.gcdFILENAME.VisibleIndex = 11
        Me.gcdFILENAME.Width = 334
        '
        'gcdREC_ID
        '
        Me.gcdREC_ID.Caption = "ID"
        Me.gcdREC_ID.FieldName = "REC_ID"
        Me.gcdREC_ID.Name = "gcdREC_ID"
        Me.gcdREC_ID.OptionsColumn.AllowEdit = False
        Me.gcdREC_ID.OptionsFilter.AllowAutoFilter = False
        Me.gcdREC_ID.OptionsFilter.AllowFilter = False
        Me.gcdREC_ID.Visible = True
        Me.gcdREC_ID.VisibleIndex = 12
        '
        'gcdREC_DATE
        '
        Me.gcdREC_DATE.Caption = "Date"
        Me.gcdREC_DATE.FieldName = "REC_DATE"
        Me.gcdREC_DATE.Name = "gcdREC_DATE"
        Me.gcdREC_DATE.OptionsColumn.AllowEdit = False
        Me.gcdREC_DATE.OptionsFilter.AllowAutoFilter = False
        Me.gcdREC_DATE.OptionsFilter.AllowFilter = False
        Me.gcdREC_DATE.Width = 80
        '
        'pnlBottomHeader
        '
        Me.pnlBottomHeader.Controls.Add(Me.Panel2)
        Me.pnlBottomHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBottomHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlBottomHeader.Name = "pnlBottomHeader"
        Me.pnlBottomHeader.Size = New System.Drawing.Size(1027, 25)
        Me.pnlBottomHeader.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.llViewEDIFile)
        Me.Panel2.Controls.Add(Me.llExportDetail)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(827, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 25)
        Me.Panel2.TabIndex = 2
        '
        'llViewEDIFile
        '
        Me.llViewEDIFile.AutoSize = True
        Me.llViewEDIFile.Location = New System.Drawing.Point(67, 6)
        Me.llViewEDIFile.Name = "llViewEDIFile"
        Me.llViewEDIFile.Size = New System.Drawing.Size(68, 13)
        Me.llViewEDIFile.TabIndex = 2
        Me.llViewEDIFile.TabStop = True
        Me.llViewEDIFile.Text = "View EDI File"
        '
        'llExportDetail
        '
        Me.llExportDetail.AutoSize = True
        Me.llExportDetail.Location = New System.Drawing.Point(154, 6)
        Me.llExportDetail.Name = "llExportDetail"
        Me.llExportDetail.Size = New System.Drawing.Size(39, 13)
        Me.llExportDetail.TabIndex = 1
        Me.llExportDetail.TabStop = True
        Me.llExportDetail.Text = "Export"
        '
        'SplitterBottom
        '
        Me.SplitterBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterBottom.Location = New System.Drawing.Point(0, 393)
        Me.SplitterBottom.Name = "SplitterBottom"
        Me.SplitterBottom.Size = New System.Drawing.Size(1027, 5)
        Me.SplitterBottom.TabIndex = 15
        Me.SplitterBottom.TabStop = False
        '
        'pnlTopLeft
        '
        Me.pnlTopLeft.Controls.Add(Me.grdHeader)
        Me.pnlTopLeft.Controls.Add(Me.pnlTopLeftHeader)
        Me.pnlTopLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTopLeft.Location = New System.Drawing.Point(0, 86)
        Me.pnlTopLeft.Name = "pnlTopLeft"
        Me.pnlTopLeft.Size = New System.Drawing.Size(1027, 307)
        Me.pnlTopLeft.TabIndex = 16
        '
        'grdHeader
        '
        Me.grdHeader.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHeader.Location = New System.Drawing.Point(0, 25)
        Me.grdHeader.MainView = Me.gvHeader
        Me.grdHeader.MenuManager = Me.BarManager1
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repORIG_GTIN, Me.repPROCESS_ACTION, Me.repORIG_DUNS_COMBO, Me.repVMI_LOCATION_COMBO, Me.repITEM_NUMBER_COMBO})
        Me.grdHeader.Size = New System.Drawing.Size(1027, 282)
        Me.grdHeader.TabIndex = 1
        Me.grdHeader.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvHeader})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSetToIgnore, Me.mnuSetToOverride, Me.mnuSetToReject, Me.ToolStripMenuItem1, Me.mnuExportHeaderData, Me.ToolStripMenuItem2, Me.mnuShowAllData, Me.mnuShowOnlyInvalidData})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(197, 148)
        '
        'mnuSetToIgnore
        '
        Me.mnuSetToIgnore.Name = "mnuSetToIgnore"
        Me.mnuSetToIgnore.Size = New System.Drawing.Size(196, 22)
        Me.mnuSetToIgnore.Text = "Ignore"
        '
        'mnuSetToOverride
        '
        Me.mnuSetToOverride.Name = "mnuSetToOverride"
        Me.mnuSetToOverride.Size = New System.Drawing.Size(196, 22)
        Me.mnuSetToOverride.Text = "Override"
        '
        'mnuSetToReject
        '
        Me.mnuSetToReject.Name = "mnuSetToReject"
        Me.mnuSetToReject.Size = New System.Drawing.Size(196, 22)
        Me.mnuSetToReject.Text = "Reject"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(193, 6)
        '
        'mnuExportHeaderData
        '
        Me.mnuExportHeaderData.Name = "mnuExportHeaderData"
        Me.mnuExportHeaderData.Size = New System.Drawing.Size(196, 22)
        Me.mnuExportHeaderData.Text = "Export"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(193, 6)
        '
        'mnuShowAllData
        '
        Me.mnuShowAllData.Name = "mnuShowAllData"
        Me.mnuShowAllData.Size = New System.Drawing.Size(196, 22)
        Me.mnuShowAllData.Text = "Show All Data"
        '
        'mnuShowOnlyInvalidData
        '
        Me.mnuShowOnlyInvalidData.Name = "mnuShowOnlyInvalidData"
        Me.mnuShowOnlyInvalidData.Size = New System.Drawing.Size(196, 22)
        Me.mnuShowOnlyInvalidData.Text = "Show Only Invalid Data"
        '
        'gvHeader
        '
        Me.gvHeader.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.gvHeader.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvHeader.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gvHeader.ColumnPanelRowHeight = 50
        Me.gvHeader.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcPROCESS_ACTION, Me.gcPROCESS_DATE, Me.gcCUSTOMER_ID, Me.gcORIG_DUNS, Me.gcVMI_LOCATION, Me.gcORIG_GTIN, Me.gcITEM_NUMBER, Me.gcITEM_DESC, Me.gcIS_VALID, Me.gcIS_VALID_VMI, Me.gcIS_VALID_ITEM, Me.gcIS_VALID_DUNS, Me.gcIS_DUPLICATE, Me.gcIS_ONHAND_ZERO, Me.gcIS_SHORT_SHIP, Me.gcIS_DISCONTINUED, Me.gcIS_NEG_QTY, Me.gcREC_DATE, Me.gcLoadId, Me.gcFileLoadedDate})
        Me.gvHeader.GridControl = Me.grdHeader
        Me.gvHeader.Name = "gvHeader"
        Me.gvHeader.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvHeader.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvHeader.OptionsSelection.MultiSelect = True
        Me.gvHeader.OptionsView.ShowGroupPanel = False
        '
        'gcPROCESS_ACTION
        '
        Me.gcPROCESS_ACTION.Caption = "Action"
        Me.gcPROCESS_ACTION.ColumnEdit = Me.repPROCESS_ACTION
        Me.gcPROCESS_ACTION.FieldName = "PROCESS_ACTION"
        Me.gcPROCESS_ACTION.Name = "gcPROCESS_ACTION"
        Me.gcPROCESS_ACTION.Visible = True
        Me.gcPROCESS_ACTION.VisibleIndex = 0
        Me.gcPROCESS_ACTION.Width = 64
        '
        'repPROCESS_ACTION
        '
        Me.repPROCESS_ACTION.AutoHeight = False
        Me.repPROCESS_ACTION.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repPROCESS_ACTION.Items.AddRange(New Object() {"Ignore", "Override", "Reject"})
        Me.repPROCESS_ACTION.Name = "repPROCESS_ACTION"
        Me.repPROCESS_ACTION.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'gcPROCESS_DATE
        '
        Me.gcPROCESS_DATE.Caption = "Date"
        Me.gcPROCESS_DATE.FieldName = "PROCESS_DATE"
        Me.gcPROCESS_DATE.Name = "gcPROCESS_DATE"
        Me.gcPROCESS_DATE.Visible = True
        Me.gcPROCESS_DATE.VisibleIndex = 1
        Me.gcPROCESS_DATE.Width = 63
        '
        'gcCUSTOMER_ID
        '
        Me.gcCUSTOMER_ID.Caption = "Customer"
        Me.gcCUSTOMER_ID.FieldName = "CUSTOMER_ID"
        Me.gcCUSTOMER_ID.Name = "gcCUSTOMER_ID"
        Me.gcCUSTOMER_ID.OptionsColumn.AllowEdit = False
        Me.gcCUSTOMER_ID.Visible = True
        Me.gcCUSTOMER_ID.VisibleIndex = 2
        Me.gcCUSTOMER_ID.Width = 73
        '
        'gcORIG_DUNS
        '
        Me.gcORIG_DUNS.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcORIG_DUNS.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcORIG_DUNS.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcORIG_DUNS.AppearanceCell.Options.UseBackColor = True
        Me.gcORIG_DUNS.Caption = "DUNS"
        Me.gcORIG_DUNS.ColumnEdit = Me.repORIG_DUNS_COMBO
        Me.gcORIG_DUNS.FieldName = "ORIG_DUNS"
        Me.gcORIG_DUNS.Name = "gcORIG_DUNS"
        Me.gcORIG_DUNS.Visible = True
        Me.gcORIG_DUNS.VisibleIndex = 3
        Me.gcORIG_DUNS.Width = 78
        '
        'repORIG_DUNS_COMBO
        '
        Me.repORIG_DUNS_COMBO.AutoHeight = False
        Me.repORIG_DUNS_COMBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repORIG_DUNS_COMBO.MaxLength = 25
        Me.repORIG_DUNS_COMBO.Name = "repORIG_DUNS_COMBO"
        '
        'gcVMI_LOCATION
        '
        Me.gcVMI_LOCATION.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcVMI_LOCATION.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcVMI_LOCATION.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcVMI_LOCATION.AppearanceCell.Options.UseBackColor = True
        Me.gcVMI_LOCATION.Caption = "VMI Location"
        Me.gcVMI_LOCATION.ColumnEdit = Me.repVMI_LOCATION_COMBO
        Me.gcVMI_LOCATION.FieldName = "VMI_LOCATION"
        Me.gcVMI_LOCATION.Name = "gcVMI_LOCATION"
        Me.gcVMI_LOCATION.Visible = True
        Me.gcVMI_LOCATION.VisibleIndex = 4
        '
        'repVMI_LOCATION_COMBO
        '
        Me.repVMI_LOCATION_COMBO.AutoHeight = False
        Me.repVMI_LOCATION_COMBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repVMI_LOCATION_COMBO.MaxLength = 25
        Me.repVMI_LOCATION_COMBO.Name = "repVMI_LOCATION_COMBO"
        '
        'gcORIG_GTIN
        '
        Me.gcORIG_GTIN.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcORIG_GTIN.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcORIG_GTIN.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcORIG_GTIN.AppearanceCell.Options.UseBackColor = True
        Me.gcORIG_GTIN.Caption = "VMI Item Code"
        Me.gcORIG_GTIN.ColumnEdit = Me.repORIG_GTIN
        Me.gcORIG_GTIN.FieldName = "ORIG_GTIN"
        Me.gcORIG_GTIN.Name = "gcORIG_GTIN"
        Me.gcORIG_GTIN.Visible = True
        Me.gcORIG_GTIN.VisibleIndex = 5
        Me.gcORIG_GTIN.Width = 79
        '
        'repORIG_GTIN
        '
        Me.repORIG_GTIN.AutoHeight = False
        Me.repORIG_GTIN.Name = "repORIG_GTIN"
        '
        'gcITEM_NUMBER
        '
        Me.gcITEM_NUMBER.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.gcITEM_NUMBER.AppearanceCell.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.gcITEM_NUMBER.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcITEM_NUMBER.AppearanceCell.Options.UseBackColor = True
        Me.gcITEM_NUMBER.Caption = "Item Number"
        Me.gcITEM_NUMBER.ColumnEdit = Me.repITEM_NUMBER_COMBO
        Me.gcITEM_NUMBER.FieldName = "ITEM_NUMBER"
        Me.gcITEM_NUMBER.Name = "gcITEM_NUMBER"
        Me.gcITEM_NUMBER.Visible = True
        Me.gcITEM_NUMBER.VisibleIndex = 6
        Me.gcITEM_NUMBER.Width = 76
        '
        'repITEM_NUMBER_COMBO
        '
        Me.repITEM_NUMBER_COMBO.AutoHeight = False
        Me.repITEM_NUMBER_COMBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repITEM_NUMBER_COMBO.MaxLength = 12
        Me.repITEM_NUMBER_COMBO.Name = "repITEM_NUMBER_COMBO"
        '
        'gcITEM_DESC
        '
        Me.gcITEM_DESC.Caption = "Description"
        Me.gcITEM_DESC.FieldName = "ITEM_DESC"
        Me.gcITEM_DESC.Name = "gcITEM_DESC"
        Me.gcITEM_DESC.Visible = True
        Me.gcITEM_DESC.VisibleIndex = 7
        Me.gcITEM_DESC.Width = 174
        '
        'gcIS_VALID
        '
        Me.gcIS_VALID.Caption = "All Valid"
        Me.gcIS_VALID.FieldName = "IS_VALID"
        Me.gcIS_VALID.Name = "gcIS_VALID"
        Me.gcIS_VALID.OptionsColumn.AllowEdit = False
        Me.gcIS_VALID.Visible = True
        Me.gcIS_VALID.VisibleIndex = 8
        Me.gcIS_VALID.Width = 33
        '
        'gcIS_VALID_VMI
        '
        Me.gcIS_VALID_VMI.Caption = "Valid Item / Loc"
        Me.gcIS_VALID_VMI.FieldName = "IS_VALID_VMI"
        Me.gcIS_VALID_VMI.Name = "gcIS_VALID_VMI"
        Me.gcIS_VALID_VMI.OptionsColumn.AllowEdit = False
        Me.gcIS_VALID_VMI.Visible = True
        Me.gcIS_VALID_VMI.VisibleIndex = 9
        Me.gcIS_VALID_VMI.Width = 46
        '
        'gcIS_VALID_ITEM
        '
        Me.gcIS_VALID_ITEM.Caption = "Valid Item"
        Me.gcIS_VALID_ITEM.FieldName = "IS_VALID_ITEM"
        Me.gcIS_VALID_ITEM.Name = "gcIS_VALID_ITEM"
        Me.gcIS_VALID_ITEM.OptionsColumn.AllowEdit = False
        Me.gcIS_VALID_ITEM.Visible = True
        Me.gcIS_VALID_ITEM.VisibleIndex = 10
        Me.gcIS_VALID_ITEM.Width = 34
        '
        'gcIS_VALID_DUNS
        '
        Me.gcIS_VALID_DUNS.Caption = "Valid DUNS"
        Me.gcIS_VALID_DUNS.FieldName = "IS_VALID_DUNS"
        Me.gcIS_VALID_DUNS.Name = "gcIS_VALID_DUNS"
        Me.gcIS_VALID_DUNS.OptionsColumn.AllowEdit = False
        Me.gcIS_VALID_DUNS.Visible = True
        Me.gcIS_VALID_DUNS.VisibleIndex = 11
        Me.gcIS_VALID_DUNS.Width = 34
        '
        'gcIS_DUPLICATE
        '
        Me.gcIS_DUPLICATE.Caption = "Dup"
        Me.gcIS_DUPLICATE.FieldName = "IS_DUPLICATE"
        Me.gcIS_DUPLICATE.Name = "gcIS_DUPLICATE"
        Me.gcIS_DUPLICATE.OptionsColumn.AllowEdit = False
        Me.gcIS_DUPLICATE.Visible = True
        Me.gcIS_DUPLICATE.VisibleIndex = 12
        Me.gcIS_DUPLICATE.Width = 31
        '
        'gcIS_ONHAND_ZERO
        '
        Me.gcIS_ONHAND_ZERO.Caption = "Inv On Hand is Zero (QA)"
        Me.gcIS_ONHAND_ZERO.FieldName = "IS_ONHAND_ZERO"
        Me.gcIS_ONHAND_ZERO.Name = "gcIS_ONHAND_ZERO"
        Me.gcIS_ONHAND_ZERO.OptionsColumn.AllowEdit = False
        Me.gcIS_ONHAND_ZERO.Visible = True
        Me.gcIS_ONHAND_ZERO.VisibleIndex = 13
        Me.gcIS_ONHAND_ZERO.Width = 34
        '
        'gcIS_SHORT_SHIP
        '
        Me.gcIS_SHORT_SHIP.Caption = "Cuts Taken (QO)"
        Me.gcIS_SHORT_SHIP.FieldName = "IS_SHORT_SHIP"
        Me.gcIS_SHORT_SHIP.Name = "gcIS_SHORT_SHIP"
        Me.gcIS_SHORT_SHIP.OptionsColumn.AllowEdit = False
        Me.gcIS_SHORT_SHIP.Visible = True
        Me.gcIS_SHORT_SHIP.VisibleIndex = 14
        Me.gcIS_SHORT_SHIP.Width = 36
        '
        'gcIS_DISCONTINUED
        '
        Me.gcIS_DISCONTINUED.Caption = "Item Discontinue (QN)"
        Me.gcIS_DISCONTINUED.FieldName = "IS_DISCONTINUED"
        Me.gcIS_DISCONTINUED.Name = "gcIS_DISCONTINUED"
        Me.gcIS_DISCONTINUED.OptionsColumn.AllowEdit = False
        Me.gcIS_DISCONTINUED.Visible = True
        Me.gcIS_DISCONTINUED.VisibleIndex = 15
        Me.gcIS_DISCONTINUED.Width = 42
        '
        'gcIS_NEG_QTY
        '
        Me.gcIS_NEG_QTY.AppearanceHeader.Options.UseTextOptions = True
        Me.gcIS_NEG_QTY.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcIS_NEG_QTY.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gcIS_NEG_QTY.Caption = "Neg Qty"
        Me.gcIS_NEG_QTY.FieldName = "IS_NEG_QTY"
        Me.gcIS_NEG_QTY.Name = "gcIS_NEG_QTY"
        Me.gcIS_NEG_QTY.Visible = True
        Me.gcIS_NEG_QTY.VisibleIndex = 16
        Me.gcIS_NEG_QTY.Width = 37
        '
        'gcREC_DATE
        '
        Me.gcREC_DATE.Caption = "Date"
        Me.gcREC_DATE.FieldName = "REC_DATE"
        Me.gcREC_DATE.Name = "gcREC_DATE"
        Me.gcREC_DATE.OptionsColumn.AllowEdit = False
        Me.gcREC_DATE.Width = 63
        '
        'gcLoadId
        '
        Me.gcLoadId.Caption = "Load Id"
        Me.gcLoadId.FieldName = "LOAD_ID"
        Me.gcLoadId.Name = "gcLoadId"
        '
        'gcFileLoadedDate
        '
        Me.gcFileLoadedDate.Caption = "File Loaded Date"
        Me.gcFileLoadedDate.FieldName = "FILE_LOADED_DATE"
        Me.gcFileLoadedDate.Name = "gcFileLoadedDate"
        '
        'pnlTopLeftHeader
        '
        Me.pnlTopLeftHeader.Controls.Add(Me.Panel5)
        Me.pnlTopLeftHeader.Controls.Add(Me.Panel1)
        Me.pnlTopLeftHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopLeftHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopLeftHeader.Name = "pnlTopLeftHeader"
        Me.pnlTopLeftHeader.Size = New System.Drawing.Size(1027, 25)
        Me.pnlTopLeftHeader.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.lblCounts)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(304, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(400, 25)
        Me.Panel5.TabIndex = 4
        '
        'lblCounts
        '
        Me.lblCounts.BackColor = System.Drawing.Color.Transparent
        Me.lblCounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCounts.Location = New System.Drawing.Point(0, 0)
        Me.lblCounts.Name = "lblCounts"
        Me.lblCounts.Size = New System.Drawing.Size(400, 25)
        Me.lblCounts.TabIndex = 3
        Me.lblCounts.Text = "Row Counts:    Invalid = 520     Valid = 10,245     Total = 10,765"
        Me.lblCounts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.llShowOnlyInvalidData)
        Me.Panel1.Controls.Add(Me.llShowAllData)
        Me.Panel1.Controls.Add(Me.llExportHeader)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(704, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(323, 25)
        Me.Panel1.TabIndex = 1
        '
        'llShowOnlyInvalidData
        '
        Me.llShowOnlyInvalidData.AutoSize = True
        Me.llShowOnlyInvalidData.BackColor = System.Drawing.Color.Transparent
        Me.llShowOnlyInvalidData.Location = New System.Drawing.Point(121, 5)
        Me.llShowOnlyInvalidData.Name = "llShowOnlyInvalidData"
        Me.llShowOnlyInvalidData.Size = New System.Drawing.Size(114, 13)
        Me.llShowOnlyInvalidData.TabIndex = 2
        Me.llShowOnlyInvalidData.TabStop = True
        Me.llShowOnlyInvalidData.Text = "Show only invalid data"
        '
        'llShowAllData
        '
        Me.llShowAllData.AutoSize = True
        Me.llShowAllData.BackColor = System.Drawing.Color.Transparent
        Me.llShowAllData.Location = New System.Drawing.Point(32, 5)
        Me.llShowAllData.Name = "llShowAllData"
        Me.llShowAllData.Size = New System.Drawing.Size(73, 13)
        Me.llShowAllData.TabIndex = 1
        Me.llShowAllData.TabStop = True
        Me.llShowAllData.Text = "Show All Data"
        '
        'llExportHeader
        '
        Me.llExportHeader.AutoSize = True
        Me.llExportHeader.BackColor = System.Drawing.Color.Transparent
        Me.llExportHeader.Location = New System.Drawing.Point(277, 5)
        Me.llExportHeader.Name = "llExportHeader"
        Me.llExportHeader.Size = New System.Drawing.Size(39, 13)
        Me.llExportHeader.TabIndex = 0
        Me.llExportHeader.TabStop = True
        Me.llExportHeader.Text = "Export"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'gcdFileLoadedDate
        '
        Me.gcdFileLoadedDate.Caption = "File Loaded Date"
        Me.gcdFileLoadedDate.FieldName = "FILE_LOADED_DATE"
        Me.gcdFileLoadedDate.Name = "gcdFileLoadedDate"
        '
        'gcdLoadDetailId
        '
        Me.gcdLoadDetailId.Caption = "Load Detail Id"
        Me.gcdLoadDetailId.FieldName = "LOAD_DETAIL_ID"
        Me.gcdLoadDetailId.Name = "gcdLoadDetailId"
        '
        'gcdOverwrite
        '
        Me.gcdOverwrite.Caption = "OVERWRITE"
        Me.gcdOverwrite.FieldName = "OVERWRITE"
        Me.gcdOverwrite.Name = "gcdOverwrite"
        '
        'gcdLoadId
        '
        Me.gcdLoadId.Caption = "Load Id"
        Me.gcdLoadId.FieldName = "LOAD_ID"
        Me.gcdLoadId.Name = "gcdLoadId"
        '
        'VMIConsoleDetails
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 738)
        Me.Controls.Add(Me.pnlTopLeft)
        Me.Controls.Add(Me.SplitterBottom)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlButtonBar)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "VMIConsoleDetails"
        Me.Text = "VMI Data Management"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.imageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cboCustomers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.grdDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repdORIG_DUNS_COMBO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repdVMI_LOCATION_COMBO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repdORIG_GTIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repdITEM_NUMBER_COMBO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottomHeader.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlTopLeft.ResumeLayout(False)
        CType(Me.grdHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPROCESS_ACTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repORIG_DUNS_COMBO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repVMI_LOCATION_COMBO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repORIG_GTIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repITEM_NUMBER_COMBO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopLeftHeader.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
