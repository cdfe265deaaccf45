<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VMIConsoleMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VMIConsoleMain))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim StyleFormatCondition2 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition
        Me.gcpSTATUS = New DevExpress.XtraGrid.Columns.GridColumn
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.siDbConnectionStatus = New DevExpress.XtraBars.BarStaticItem
        Me.siStatus = New DevExpress.XtraBars.BarStaticItem
        Me.siVersion = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbPrint = New DevExpress.XtraNavBar.NavBarItem
        Me.nbExportToExcel = New DevExpress.XtraNavBar.NavBarItem
        Me.nbRefresh = New DevExpress.XtraNavBar.NavBarItem
        Me.NavBarUtility = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbIgnoreAndSend = New DevExpress.XtraNavBar.NavBarItem
        Me.nbDeleteLoads = New DevExpress.XtraNavBar.NavBarItem
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cboCustomers = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblGroupByName = New System.Windows.Forms.Label
        Me.lblHeaderDescription = New System.Windows.Forms.Label
        Me.lblHeaderText = New System.Windows.Forms.Label
        Me.lblHeaderIcon = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.llRefresh = New System.Windows.Forms.LinkLabel
        Me.pnlLeftBuffer = New System.Windows.Forms.Panel
        Me.pnlRightBuffer = New System.Windows.Forms.Panel
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.SummaryMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuReprocessThisCustomer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAnalyzeMissingData = New System.Windows.Forms.ToolStripMenuItem
        Me.gvSummary = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcCUSTOMER_ID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPROCESS_DATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPCT_COMPLETE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repPctComplete = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.gcPCT_VALID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcNUM_FILES_RCVD = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcNUM_RECS_RCVD = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIS_VALID_TO_PROCESS = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcSENT_TO_VMI = New DevExpress.XtraGrid.Columns.GridColumn
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.grdProcesses = New DevExpress.XtraGrid.GridControl
        Me.QueueMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCancelFromQueue = New System.Windows.Forms.ToolStripMenuItem
        Me.gvProcess = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcpCUSTOMER_ID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcpPROCESS_DATE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcpSUBMITTED_BY = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcpDATE_SUBMITTED = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcpDATE_COMPLETED = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcpORDINAL = New DevExpress.XtraGrid.Columns.GridColumn
        Me.pnlVMIProcessHeader = New System.Windows.Forms.Panel
        Me.llTest = New System.Windows.Forms.LinkLabel
        Me.pnlForRefreshLink = New System.Windows.Forms.Panel
        Me.PrcRefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.cboCustomers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SummaryMenu.SuspendLayout()
        CType(Me.gvSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPctComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.grdProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QueueMenu.SuspendLayout()
        CType(Me.gvProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVMIProcessHeader.SuspendLayout()
        Me.pnlForRefreshLink.SuspendLayout()
        Me.SuspendLayout()
        '
        'gcpSTATUS
        '
        Me.gcpSTATUS.Caption = "Status"
        Me.gcpSTATUS.FieldName = "STATUS"
        Me.gcpSTATUS.Name = "gcpSTATUS"
        Me.gcpSTATUS.Visible = True
        Me.gcpSTATUS.VisibleIndex = 4
        Me.gcpSTATUS.Width = 142
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.siDbConnectionStatus, Me.siStatus, Me.siVersion})
        Me.BarManager1.MaxItemId = 3
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.siDbConnectionStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.siStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.siVersion)})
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
        'siVersion
        '
        Me.siVersion.Caption = "Version"
        Me.siVersion.Id = 2
        Me.siVersion.Name = "siVersion"
        Me.siVersion.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(970, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 688)
        Me.barDockControlBottom.Size = New System.Drawing.Size(970, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 688)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(970, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 688)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "New32.gif")
        Me.ImageList1.Images.SetKeyName(1, "Save32.gif")
        Me.ImageList1.Images.SetKeyName(2, "SaveAs32.gif")
        Me.ImageList1.Images.SetKeyName(3, "ExportToExcel32.gif")
        Me.ImageList1.Images.SetKeyName(4, "TrashCan32.png")
        Me.ImageList1.Images.SetKeyName(5, "gear_1_write_32.gif")
        Me.ImageList1.Images.SetKeyName(6, "printer_32.gif")
        Me.ImageList1.Images.SetKeyName(7, "RefreshIcon32z.gif")
        Me.ImageList1.Images.SetKeyName(8, "OverrideIcon32.gif")
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarUtility})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbExportToExcel, Me.nbPrint, Me.nbRefresh, Me.nbDeleteLoads, Me.nbIgnoreAndSend})
        Me.NavBarControl1.LargeImages = Me.ImageList1
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 60)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 102
        Me.NavBarControl1.Size = New System.Drawing.Size(94, 628)
        Me.NavBarControl1.TabIndex = 8
        Me.NavBarControl1.Text = "NavBarControl1"
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Appearance.Options.UseTextOptions = True
        Me.NavBarGroup1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.NavBarGroup1.Caption = "Manage"
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbPrint), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbExportToExcel), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbRefresh)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'nbPrint
        '
        Me.nbPrint.Caption = "Print"
        Me.nbPrint.LargeImageIndex = 6
        Me.nbPrint.Name = "nbPrint"
        '
        'nbExportToExcel
        '
        Me.nbExportToExcel.Caption = "Export to Excel"
        Me.nbExportToExcel.Hint = "Export the grid data to Excel™"
        Me.nbExportToExcel.LargeImageIndex = 3
        Me.nbExportToExcel.Name = "nbExportToExcel"
        '
        'nbRefresh
        '
        Me.nbRefresh.Caption = "Refresh"
        Me.nbRefresh.LargeImageIndex = 7
        Me.nbRefresh.Name = "nbRefresh"
        '
        'NavBarUtility
        '
        Me.NavBarUtility.Caption = "Utilities"
        Me.NavBarUtility.Expanded = True
        Me.NavBarUtility.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarUtility.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.NavBarUtility.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbIgnoreAndSend), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbDeleteLoads)})
        Me.NavBarUtility.Name = "NavBarUtility"
        '
        'nbIgnoreAndSend
        '
        Me.nbIgnoreAndSend.Caption = "Ignore & Send"
        Me.nbIgnoreAndSend.LargeImageIndex = 8
        Me.nbIgnoreAndSend.Name = "nbIgnoreAndSend"
        '
        'nbDeleteLoads
        '
        Me.nbDeleteLoads.Caption = "Delete Loads"
        Me.nbDeleteLoads.LargeImageIndex = 4
        Me.nbDeleteLoads.Name = "nbDeleteLoads"
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.White
        Me.pnlHeader.Controls.Add(Me.Panel4)
        Me.pnlHeader.Controls.Add(Me.lblHeaderDescription)
        Me.pnlHeader.Controls.Add(Me.lblHeaderText)
        Me.pnlHeader.Controls.Add(Me.lblHeaderIcon)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(970, 60)
        Me.pnlHeader.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cboCustomers)
        Me.Panel4.Controls.Add(Me.lblGroupByName)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(690, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(280, 60)
        Me.Panel4.TabIndex = 5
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
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.Location = New System.Drawing.Point(70, 26)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(421, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "This screen gives you the opportunity to view and manage your overall VMI custom" & _
            "ers"
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(70, 8)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(74, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "VMI Console"
        '
        'lblHeaderIcon
        '
        Me.lblHeaderIcon.Image = CType(resources.GetObject("lblHeaderIcon.Image"), System.Drawing.Image)
        Me.lblHeaderIcon.Location = New System.Drawing.Point(6, 1)
        Me.lblHeaderIcon.Name = "lblHeaderIcon"
        Me.lblHeaderIcon.Size = New System.Drawing.Size(50, 50)
        Me.lblHeaderIcon.TabIndex = 0
        '
        'llRefresh
        '
        Me.llRefresh.AutoSize = True
        Me.llRefresh.BackColor = System.Drawing.Color.Transparent
        Me.llRefresh.Location = New System.Drawing.Point(8, 6)
        Me.llRefresh.Name = "llRefresh"
        Me.llRefresh.Size = New System.Drawing.Size(45, 13)
        ToolTipTitleItem1.Text = "Refresh"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "The process queue refreshes automatically every 60 seconds, or you can click this" & _
            " link to manually refresh the information"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Ctrl+R"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.llRefresh, SuperToolTip1)
        Me.llRefresh.TabIndex = 1
        Me.llRefresh.TabStop = True
        Me.llRefresh.Text = "Refresh"
        '
        'pnlLeftBuffer
        '
        Me.pnlLeftBuffer.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftBuffer.Location = New System.Drawing.Point(94, 60)
        Me.pnlLeftBuffer.Name = "pnlLeftBuffer"
        Me.pnlLeftBuffer.Size = New System.Drawing.Size(27, 628)
        Me.pnlLeftBuffer.TabIndex = 9
        '
        'pnlRightBuffer
        '
        Me.pnlRightBuffer.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightBuffer.Location = New System.Drawing.Point(937, 60)
        Me.pnlRightBuffer.Name = "pnlRightBuffer"
        Me.pnlRightBuffer.Size = New System.Drawing.Size(33, 628)
        Me.pnlRightBuffer.TabIndex = 10
        '
        'pnlFooter
        '
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(121, 678)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(816, 10)
        Me.pnlFooter.TabIndex = 12
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.SummaryMenu
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(121, 60)
        Me.grd.MainView = Me.gvSummary
        Me.grd.MenuManager = Me.BarManager1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repPctComplete})
        Me.grd.Size = New System.Drawing.Size(816, 358)
        Me.grd.TabIndex = 13
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSummary})
        '
        'SummaryMenu
        '
        Me.SummaryMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReprocessThisCustomer, Me.mnuAnalyzeMissingData})
        Me.SummaryMenu.Name = "ContextMenuStrip1"
        Me.SummaryMenu.Size = New System.Drawing.Size(203, 48)
        '
        'mnuReprocessThisCustomer
        '
        Me.mnuReprocessThisCustomer.Name = "mnuReprocessThisCustomer"
        Me.mnuReprocessThisCustomer.Size = New System.Drawing.Size(202, 22)
        Me.mnuReprocessThisCustomer.Text = "Reprocess this customer"
        '
        'mnuAnalyzeMissingData
        '
        Me.mnuAnalyzeMissingData.Name = "mnuAnalyzeMissingData"
        Me.mnuAnalyzeMissingData.Size = New System.Drawing.Size(202, 22)
        Me.mnuAnalyzeMissingData.Text = "Analyze Missing Data"
        '
        'gvSummary
        '
        Me.gvSummary.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcCUSTOMER_ID, Me.gcPROCESS_DATE, Me.gcPCT_COMPLETE, Me.gcPCT_VALID, Me.gcNUM_FILES_RCVD, Me.gcNUM_RECS_RCVD, Me.gcIS_VALID_TO_PROCESS, Me.gcSENT_TO_VMI})
        Me.gvSummary.GridControl = Me.grd
        Me.gvSummary.Name = "gvSummary"
        Me.gvSummary.OptionsBehavior.Editable = False
        Me.gvSummary.OptionsCustomization.AllowColumnMoving = False
        Me.gvSummary.OptionsCustomization.AllowFilter = False
        Me.gvSummary.OptionsCustomization.AllowGroup = False
        Me.gvSummary.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSummary.OptionsView.ShowGroupPanel = False
        Me.gvSummary.OptionsView.ShowHorzLines = False
        Me.gvSummary.OptionsView.ShowIndicator = False
        Me.gvSummary.OptionsView.ShowVertLines = False
        '
        'gcCUSTOMER_ID
        '
        Me.gcCUSTOMER_ID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcCUSTOMER_ID.AppearanceCell.Options.UseFont = True
        Me.gcCUSTOMER_ID.Caption = "Customer"
        Me.gcCUSTOMER_ID.FieldName = "CUSTOMER_ID"
        Me.gcCUSTOMER_ID.Name = "gcCUSTOMER_ID"
        Me.gcCUSTOMER_ID.Visible = True
        Me.gcCUSTOMER_ID.VisibleIndex = 0
        Me.gcCUSTOMER_ID.Width = 119
        '
        'gcPROCESS_DATE
        '
        Me.gcPROCESS_DATE.Caption = "Demand Date"
        Me.gcPROCESS_DATE.FieldName = "PROCESS_DATE"
        Me.gcPROCESS_DATE.Name = "gcPROCESS_DATE"
        Me.gcPROCESS_DATE.Visible = True
        Me.gcPROCESS_DATE.VisibleIndex = 1
        Me.gcPROCESS_DATE.Width = 100
        '
        'gcPCT_COMPLETE
        '
        Me.gcPCT_COMPLETE.Caption = "% Complete"
        Me.gcPCT_COMPLETE.ColumnEdit = Me.repPctComplete
        Me.gcPCT_COMPLETE.FieldName = "PCT_COMPLETE"
        Me.gcPCT_COMPLETE.Name = "gcPCT_COMPLETE"
        Me.gcPCT_COMPLETE.ToolTip = "% Complete of matching Item / Location combinations.  i.e. Have we received all o" & _
            "f the data we are expecting?"
        Me.gcPCT_COMPLETE.Visible = True
        Me.gcPCT_COMPLETE.VisibleIndex = 2
        Me.gcPCT_COMPLETE.Width = 198
        '
        'repPctComplete
        '
        Me.repPctComplete.Name = "repPctComplete"
        Me.repPctComplete.ReadOnly = True
        Me.repPctComplete.ShowTitle = True
        '
        'gcPCT_VALID
        '
        Me.gcPCT_VALID.Caption = "% Valid"
        Me.gcPCT_VALID.FieldName = "PCT_VALID"
        Me.gcPCT_VALID.Name = "gcPCT_VALID"
        Me.gcPCT_VALID.ToolTip = "% Valid - Of the data received, what percent of it is valid?"
        Me.gcPCT_VALID.Visible = True
        Me.gcPCT_VALID.VisibleIndex = 3
        '
        'gcNUM_FILES_RCVD
        '
        Me.gcNUM_FILES_RCVD.AppearanceCell.Options.UseTextOptions = True
        Me.gcNUM_FILES_RCVD.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gcNUM_FILES_RCVD.Caption = "Files Rcvd"
        Me.gcNUM_FILES_RCVD.FieldName = "NUM_FILES_RCVD"
        Me.gcNUM_FILES_RCVD.Name = "gcNUM_FILES_RCVD"
        Me.gcNUM_FILES_RCVD.ToolTip = "Number of files received that make up this data"
        Me.gcNUM_FILES_RCVD.Visible = True
        Me.gcNUM_FILES_RCVD.VisibleIndex = 4
        Me.gcNUM_FILES_RCVD.Width = 72
        '
        'gcNUM_RECS_RCVD
        '
        Me.gcNUM_RECS_RCVD.AppearanceCell.Options.UseTextOptions = True
        Me.gcNUM_RECS_RCVD.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.gcNUM_RECS_RCVD.Caption = "Recs Rcvd"
        Me.gcNUM_RECS_RCVD.FieldName = "NUM_RECS_RCVD"
        Me.gcNUM_RECS_RCVD.Name = "gcNUM_RECS_RCVD"
        Me.gcNUM_RECS_RCVD.ToolTip = "Number of distinct records that came in the files"
        Me.gcNUM_RECS_RCVD.Visible = True
        Me.gcNUM_RECS_RCVD.VisibleIndex = 5
        Me.gcNUM_RECS_RCVD.Width = 71
        '
        'gcIS_VALID_TO_PROCESS
        '
        Me.gcIS_VALID_TO_PROCESS.AppearanceCell.Options.UseTextOptions = True
        Me.gcIS_VALID_TO_PROCESS.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcIS_VALID_TO_PROCESS.Caption = "Valid to Send"
        Me.gcIS_VALID_TO_PROCESS.FieldName = "IS_VALID_TO_PROCESS"
        Me.gcIS_VALID_TO_PROCESS.Name = "gcIS_VALID_TO_PROCESS"
        Me.gcIS_VALID_TO_PROCESS.ToolTip = "Is this data valid to process and send to the VMI system?"
        Me.gcIS_VALID_TO_PROCESS.Visible = True
        Me.gcIS_VALID_TO_PROCESS.VisibleIndex = 6
        Me.gcIS_VALID_TO_PROCESS.Width = 77
        '
        'gcSENT_TO_VMI
        '
        Me.gcSENT_TO_VMI.Caption = "Sent to VMI"
        Me.gcSENT_TO_VMI.FieldName = "SENT_TO_VMI"
        Me.gcSENT_TO_VMI.Name = "gcSENT_TO_VMI"
        Me.gcSENT_TO_VMI.ToolTip = "Date / Time that the data was sent to the VMI system"
        Me.gcSENT_TO_VMI.Visible = True
        Me.gcSENT_TO_VMI.VisibleIndex = 7
        Me.gcSENT_TO_VMI.Width = 134
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.grdProcesses)
        Me.pnlBottom.Controls.Add(Me.pnlVMIProcessHeader)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(121, 423)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(816, 255)
        Me.pnlBottom.TabIndex = 18
        '
        'grdProcesses
        '
        Me.grdProcesses.ContextMenuStrip = Me.QueueMenu
        Me.grdProcesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdProcesses.Location = New System.Drawing.Point(0, 25)
        Me.grdProcesses.MainView = Me.gvProcess
        Me.grdProcesses.MenuManager = Me.BarManager1
        Me.grdProcesses.Name = "grdProcesses"
        Me.grdProcesses.Size = New System.Drawing.Size(816, 230)
        Me.grdProcesses.TabIndex = 14
        Me.grdProcesses.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProcess})
        '
        'QueueMenu
        '
        Me.QueueMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCancelFromQueue})
        Me.QueueMenu.Name = "QueueMenu"
        Me.QueueMenu.Size = New System.Drawing.Size(175, 26)
        '
        'mnuCancelFromQueue
        '
        Me.mnuCancelFromQueue.Name = "mnuCancelFromQueue"
        Me.mnuCancelFromQueue.Size = New System.Drawing.Size(174, 22)
        Me.mnuCancelFromQueue.Text = "Cancel this request"
        '
        'gvProcess
        '
        Me.gvProcess.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcpCUSTOMER_ID, Me.gcpPROCESS_DATE, Me.gcpSUBMITTED_BY, Me.gcpDATE_SUBMITTED, Me.gcpSTATUS, Me.gcpDATE_COMPLETED, Me.gcpORDINAL})
        StyleFormatCondition2.Appearance.BackColor = System.Drawing.Color.SeaShell
        StyleFormatCondition2.Appearance.Options.UseBackColor = True
        StyleFormatCondition2.ApplyToRow = True
        StyleFormatCondition2.Column = Me.gcpSTATUS
        StyleFormatCondition2.Condition = DevExpress.XtraGrid.FormatConditionEnum.Expression
        StyleFormatCondition2.Expression = "Upper([STATUS])  == 'COMPLETED'"
        Me.gvProcess.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {StyleFormatCondition2})
        Me.gvProcess.GridControl = Me.grdProcesses
        Me.gvProcess.Name = "gvProcess"
        Me.gvProcess.OptionsBehavior.Editable = False
        Me.gvProcess.OptionsCustomization.AllowColumnMoving = False
        Me.gvProcess.OptionsCustomization.AllowFilter = False
        Me.gvProcess.OptionsCustomization.AllowGroup = False
        Me.gvProcess.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvProcess.OptionsView.ShowGroupPanel = False
        Me.gvProcess.OptionsView.ShowHorzLines = False
        Me.gvProcess.OptionsView.ShowIndicator = False
        Me.gvProcess.OptionsView.ShowVertLines = False
        '
        'gcpCUSTOMER_ID
        '
        Me.gcpCUSTOMER_ID.Caption = "Customer"
        Me.gcpCUSTOMER_ID.FieldName = "CUSTOMER_ID"
        Me.gcpCUSTOMER_ID.Name = "gcpCUSTOMER_ID"
        Me.gcpCUSTOMER_ID.Visible = True
        Me.gcpCUSTOMER_ID.VisibleIndex = 0
        Me.gcpCUSTOMER_ID.Width = 133
        '
        'gcpPROCESS_DATE
        '
        Me.gcpPROCESS_DATE.Caption = "Demand Date"
        Me.gcpPROCESS_DATE.FieldName = "PROCESS_DATE"
        Me.gcpPROCESS_DATE.Name = "gcpPROCESS_DATE"
        Me.gcpPROCESS_DATE.Visible = True
        Me.gcpPROCESS_DATE.VisibleIndex = 1
        Me.gcpPROCESS_DATE.Width = 90
        '
        'gcpSUBMITTED_BY
        '
        Me.gcpSUBMITTED_BY.Caption = "Submitted By"
        Me.gcpSUBMITTED_BY.FieldName = "SUBMITTED_BY"
        Me.gcpSUBMITTED_BY.Name = "gcpSUBMITTED_BY"
        Me.gcpSUBMITTED_BY.Visible = True
        Me.gcpSUBMITTED_BY.VisibleIndex = 2
        Me.gcpSUBMITTED_BY.Width = 142
        '
        'gcpDATE_SUBMITTED
        '
        Me.gcpDATE_SUBMITTED.Caption = "Date Submitted"
        Me.gcpDATE_SUBMITTED.FieldName = "DATE_SUBMITTED"
        Me.gcpDATE_SUBMITTED.Name = "gcpDATE_SUBMITTED"
        Me.gcpDATE_SUBMITTED.Visible = True
        Me.gcpDATE_SUBMITTED.VisibleIndex = 3
        Me.gcpDATE_SUBMITTED.Width = 142
        '
        'gcpDATE_COMPLETED
        '
        Me.gcpDATE_COMPLETED.Caption = "Completed"
        Me.gcpDATE_COMPLETED.FieldName = "DATE_COMPLETED"
        Me.gcpDATE_COMPLETED.Name = "gcpDATE_COMPLETED"
        Me.gcpDATE_COMPLETED.Visible = True
        Me.gcpDATE_COMPLETED.VisibleIndex = 5
        Me.gcpDATE_COMPLETED.Width = 152
        '
        'gcpORDINAL
        '
        Me.gcpORDINAL.Caption = "Ordinal"
        Me.gcpORDINAL.FieldName = "ORDINAL"
        Me.gcpORDINAL.Name = "gcpORDINAL"
        '
        'pnlVMIProcessHeader
        '
        Me.pnlVMIProcessHeader.Controls.Add(Me.llTest)
        Me.pnlVMIProcessHeader.Controls.Add(Me.pnlForRefreshLink)
        Me.pnlVMIProcessHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVMIProcessHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlVMIProcessHeader.Name = "pnlVMIProcessHeader"
        Me.pnlVMIProcessHeader.Size = New System.Drawing.Size(816, 25)
        Me.pnlVMIProcessHeader.TabIndex = 10
        '
        'llTest
        '
        Me.llTest.AutoSize = True
        Me.llTest.BackColor = System.Drawing.Color.Transparent
        Me.llTest.Location = New System.Drawing.Point(379, 6)
        Me.llTest.Name = "llTest"
        Me.llTest.Size = New System.Drawing.Size(28, 13)
        Me.llTest.TabIndex = 3
        Me.llTest.TabStop = True
        Me.llTest.Text = "Test"
        Me.llTest.Visible = False
        '
        'pnlForRefreshLink
        '
        Me.pnlForRefreshLink.BackColor = System.Drawing.Color.Transparent
        Me.pnlForRefreshLink.Controls.Add(Me.llRefresh)
        Me.pnlForRefreshLink.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlForRefreshLink.Location = New System.Drawing.Point(752, 0)
        Me.pnlForRefreshLink.Name = "pnlForRefreshLink"
        Me.pnlForRefreshLink.Size = New System.Drawing.Size(64, 25)
        Me.pnlForRefreshLink.TabIndex = 2
        '
        'PrcRefreshTimer
        '
        Me.PrcRefreshTimer.Interval = 60000
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(121, 418)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(816, 5)
        Me.SplitterControl1.TabIndex = 23
        Me.SplitterControl1.TabStop = False
        '
        'Appearance
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        '
        'VMIConsoleMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 713)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlRightBuffer)
        Me.Controls.Add(Me.pnlLeftBuffer)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "VMIConsoleMain"
        Me.Text = "VMI Console"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cboCustomers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SummaryMenu.ResumeLayout(False)
        CType(Me.gvSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPctComplete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.grdProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QueueMenu.ResumeLayout(False)
        CType(Me.gvProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVMIProcessHeader.ResumeLayout(False)
        Me.pnlVMIProcessHeader.PerformLayout()
        Me.pnlForRefreshLink.ResumeLayout(False)
        Me.pnlForRefreshLink.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents siDbConnectionStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbPrint As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbExportToExcel As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbRefresh As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarUtility As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderDescription As System.Windows.Forms.Label
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents lblHeaderIcon As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents pnlRightBuffer As System.Windows.Forms.Panel
    Friend WithEvents pnlLeftBuffer As System.Windows.Forms.Panel
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSummary As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcCUSTOMER_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcPCT_COMPLETE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repPctComplete As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents gcPROCESS_DATE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcNUM_FILES_RCVD As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcNUM_RECS_RCVD As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcIS_VALID_TO_PROCESS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcSENT_TO_VMI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlVMIProcessHeader As System.Windows.Forms.Panel
    Friend WithEvents grdProcesses As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProcess As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcpCUSTOMER_ID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcpSUBMITTED_BY As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcpDATE_SUBMITTED As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcpSTATUS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcpDATE_COMPLETED As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcpORDINAL As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents llRefresh As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlForRefreshLink As System.Windows.Forms.Panel
    Friend WithEvents PrcRefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents siStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents llTest As System.Windows.Forms.LinkLabel
    Friend WithEvents SummaryMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuReprocessThisCustomer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QueueMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCancelFromQueue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nbDeleteLoads As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents gcPCT_VALID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents nbIgnoreAndSend As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents mnuAnalyzeMissingData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents siVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents gcpPROCESS_DATE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cboCustomers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblGroupByName As System.Windows.Forms.Label
End Class
