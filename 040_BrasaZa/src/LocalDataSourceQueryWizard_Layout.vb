Partial Public Class LocalDataSourceQueryWizard
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LocalDataSourceQueryWizard))
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Wizard1 = New VIS.Gui.Wizard.Wizard
        Me.ConnectionInfoPage = New VIS.Gui.Wizard.WizardPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.ddFavs = New ScrewTurn.DropDownPanel
        Me.Dbf = New DBFavoritesBookshelf.DBFavorites
        Me.txtCatalog = New DevExpress.XtraEditors.TextEdit
        Me.btnViewConnectString = New System.Windows.Forms.LinkLabel
        Me.cboDrivers = New System.Windows.Forms.ComboBox
        Me.txtOtherParams = New DevExpress.XtraEditors.TextEdit
        Me.lblOtherParams = New DevExpress.XtraEditors.LabelControl
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl
        Me.lblUsername = New DevExpress.XtraEditors.LabelControl
        Me.txtServer = New DevExpress.XtraEditors.TextEdit
        Me.lblServer = New DevExpress.XtraEditors.LabelControl
        Me.lblDriver = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.FileConnectionPage = New VIS.Gui.Wizard.WizardPage
        Me.grpOptions = New DevExpress.XtraEditors.GroupControl
        Me.txtAccessDatabasePassword = New DevExpress.XtraEditors.TextEdit
        Me.lblDatabasePassword = New DevExpress.XtraEditors.LabelControl
        Me.chkExcelHasColumnHeaders = New DevExpress.XtraEditors.CheckEdit
        Me.chkReadIntermixedColumnsAsText = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.cboOfficeVersion = New DevExpress.XtraEditors.ComboBoxEdit
        Me.llViewFileBasedConnectString = New System.Windows.Forms.LinkLabel
        Me.btnSelectFile = New DevExpress.XtraEditors.SimpleButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.txtOfficeFileName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit6 = New DevExpress.XtraEditors.PictureEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.DBTypePage = New VIS.Gui.Wizard.WizardPage
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoAccess = New System.Windows.Forms.RadioButton
        Me.rdoExcel = New System.Windows.Forms.RadioButton
        Me.rdoOLEDB = New System.Windows.Forms.RadioButton
        Me.rdoODBC = New System.Windows.Forms.RadioButton
        Me.rdoOracle = New System.Windows.Forms.RadioButton
        Me.rdoMSSQL = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FinishedPage = New VIS.Gui.Wizard.WizardPage
        Me.llPreviewTheData = New DevExpress.XtraEditors.SimpleButton
        Me.llExpandSQLWindow = New DevExpress.XtraEditors.SimpleButton
        Me.lblQuery = New DevExpress.XtraEditors.LabelControl
        Me.txtSQLStatement = New DevExpress.XtraEditors.MemoEdit
        Me.rdoAutoOrSupplySQL = New DevExpress.XtraEditors.RadioGroup
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.SelectFieldsPage = New VIS.Gui.Wizard.WizardPage
        Me.btnMoveDown = New DevExpress.XtraEditors.SimpleButton
        Me.btnMoveUp = New DevExpress.XtraEditors.SimpleButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRemoveAllFld = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveOneFld = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectAllFld = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectOneFld = New DevExpress.XtraEditors.SimpleButton
        Me.slFields = New System.Windows.Forms.ListBox
        Me.alFields = New System.Windows.Forms.ListBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.SelectTablesPage = New VIS.Gui.Wizard.WizardPage
        Me.btnShowAllTables = New DevExpress.XtraEditors.SimpleButton
        Me.btnApply = New DevExpress.XtraEditors.SimpleButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.txtFilter = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.lstTables = New DevExpress.XtraEditors.ListBoxControl
        Me.lblSelectTableViewSheet = New DevExpress.XtraEditors.LabelControl
        Me.lblTableCount = New System.Windows.Forms.Label
        Me.SelectDBPage = New VIS.Gui.Wizard.WizardPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lstCatalogs = New DevExpress.XtraEditors.ListBoxControl
        Me.lblDatabase = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit3 = New DevExpress.XtraEditors.PictureEdit
        Me.Header1 = New VIS.Gui.Wizard.Header
        Me.Wizard1.SuspendLayout()
        Me.ConnectionInfoPage.SuspendLayout()
        Me.ddFavs.SuspendLayout()
        CType(Me.txtCatalog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOtherParams.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FileConnectionPage.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.txtAccessDatabasePassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExcelHasColumnHeaders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadIntermixedColumnsAsText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOfficeVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficeFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DBTypePage.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.FinishedPage.SuspendLayout()
        CType(Me.txtSQLStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoAutoOrSupplySQL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectFieldsPage.SuspendLayout()
        Me.SelectTablesPage.SuspendLayout()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectDBPage.SuspendLayout()
        CType(Me.lstCatalogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Rounded = True
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.ConnectionInfoPage)
        Me.Wizard1.Controls.Add(Me.SelectDBPage)
        Me.Wizard1.Controls.Add(Me.FileConnectionPage)
        Me.Wizard1.Controls.Add(Me.DBTypePage)
        Me.Wizard1.Controls.Add(Me.FinishedPage)
        Me.Wizard1.Controls.Add(Me.SelectFieldsPage)
        Me.Wizard1.Controls.Add(Me.SelectTablesPage)
        Me.Wizard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.Location = New System.Drawing.Point(0, 48)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New VIS.Gui.Wizard.WizardPage() {Me.DBTypePage, Me.FileConnectionPage, Me.ConnectionInfoPage, Me.SelectDBPage, Me.SelectTablesPage, Me.SelectFieldsPage, Me.FinishedPage})
        Me.Wizard1.Size = New System.Drawing.Size(568, 336)
        Me.Wizard1.TabIndex = 3
        '
        'ConnectionInfoPage
        '
        Me.ConnectionInfoPage.Controls.Add(Me.Panel2)
        Me.ConnectionInfoPage.Controls.Add(Me.LabelControl5)
        Me.ConnectionInfoPage.Controls.Add(Me.ddFavs)
        Me.ConnectionInfoPage.Controls.Add(Me.txtCatalog)
        Me.ConnectionInfoPage.Controls.Add(Me.btnViewConnectString)
        Me.ConnectionInfoPage.Controls.Add(Me.cboDrivers)
        Me.ConnectionInfoPage.Controls.Add(Me.txtOtherParams)
        Me.ConnectionInfoPage.Controls.Add(Me.lblOtherParams)
        Me.ConnectionInfoPage.Controls.Add(Me.txtPassword)
        Me.ConnectionInfoPage.Controls.Add(Me.txtUserName)
        Me.ConnectionInfoPage.Controls.Add(Me.lblPassword)
        Me.ConnectionInfoPage.Controls.Add(Me.lblUsername)
        Me.ConnectionInfoPage.Controls.Add(Me.txtServer)
        Me.ConnectionInfoPage.Controls.Add(Me.lblServer)
        Me.ConnectionInfoPage.Controls.Add(Me.lblDriver)
        Me.ConnectionInfoPage.Controls.Add(Me.PictureEdit2)
        Me.ConnectionInfoPage.Controls.Add(Me.LabelControl1)
        Me.ConnectionInfoPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConnectionInfoPage.IsFinishPage = False
        Me.ConnectionInfoPage.Location = New System.Drawing.Point(0, 0)
        Me.ConnectionInfoPage.Name = "ConnectionInfoPage"
        Me.ConnectionInfoPage.Size = New System.Drawing.Size(568, 288)
        Me.ConnectionInfoPage.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(130, 288)
        Me.Panel2.TabIndex = 60
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(146, 197)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl5.TabIndex = 59
        Me.LabelControl5.Text = "Initial Catalog:"
        '
        'ddFavs
        '
        Me.ddFavs.AutoCollapseDelay = -1
        Me.ddFavs.Controls.Add(Me.Dbf)
        Me.ddFavs.EnableHeaderMenu = True
        Me.ddFavs.ExpandAnimationSpeed = ScrewTurn.AnimationSpeed.Fast
        Me.ddFavs.Expanded = True
        Me.ddFavs.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddFavs.HeaderHeight = 20
        Me.ddFavs.HeaderIconNormal = CType(resources.GetObject("ddFavs.HeaderIconNormal"), System.Drawing.Bitmap)
        Me.ddFavs.HeaderIconOver = CType(resources.GetObject("ddFavs.HeaderIconOver"), System.Drawing.Bitmap)
        Me.ddFavs.HeaderText = "Favorites"
        Me.ddFavs.HomeLocation = New System.Drawing.Point(403, 10)
        Me.ddFavs.HotTrackStyle = ScrewTurn.HotTrackStyle.None
        Me.ddFavs.Location = New System.Drawing.Point(403, 10)
        Me.ddFavs.ManageControls = False
        Me.ddFavs.Moveable = False
        Me.ddFavs.Name = "ddFavs"
        Me.ddFavs.RoundedCorners = True
        Me.ddFavs.Size = New System.Drawing.Size(104, 268)
        Me.ddFavs.TabIndex = 58
        '
        'Dbf
        '
        Me.Dbf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dbf.Location = New System.Drawing.Point(0, 0)
        Me.Dbf.Name = "Dbf"
        Me.Dbf.Size = New System.Drawing.Size(104, 268)
        Me.Dbf.TabIndex = 1
        '
        'txtCatalog
        '
        Me.txtCatalog.Location = New System.Drawing.Point(222, 194)
        Me.txtCatalog.Name = "txtCatalog"
        Me.txtCatalog.Size = New System.Drawing.Size(285, 20)
        Me.txtCatalog.TabIndex = 5
        '
        'btnViewConnectString
        '
        Me.btnViewConnectString.AutoSize = True
        Me.btnViewConnectString.Location = New System.Drawing.Point(143, 265)
        Me.btnViewConnectString.Name = "btnViewConnectString"
        Me.btnViewConnectString.Size = New System.Drawing.Size(103, 13)
        Me.btnViewConnectString.TabIndex = 6
        Me.btnViewConnectString.TabStop = True
        Me.btnViewConnectString.Text = "View Connect String"
        '
        'cboDrivers
        '
        Me.cboDrivers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboDrivers.FormattingEnabled = True
        Me.cboDrivers.Location = New System.Drawing.Point(222, 45)
        Me.cboDrivers.MaxDropDownItems = 10
        Me.cboDrivers.Name = "cboDrivers"
        Me.cboDrivers.Size = New System.Drawing.Size(285, 21)
        Me.cboDrivers.Sorted = True
        Me.cboDrivers.TabIndex = 0
        '
        'txtOtherParams
        '
        Me.txtOtherParams.Location = New System.Drawing.Point(222, 165)
        Me.txtOtherParams.Name = "txtOtherParams"
        Me.txtOtherParams.Size = New System.Drawing.Size(285, 20)
        Me.txtOtherParams.TabIndex = 4
        '
        'lblOtherParams
        '
        Me.lblOtherParams.Location = New System.Drawing.Point(146, 166)
        Me.lblOtherParams.Name = "lblOtherParams"
        Me.lblOtherParams.Size = New System.Drawing.Size(70, 13)
        Me.lblOtherParams.TabIndex = 15
        Me.lblOtherParams.Text = "Other Params:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(222, 135)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(285, 20)
        Me.txtPassword.TabIndex = 3
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(222, 107)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(285, 20)
        Me.txtUserName.TabIndex = 2
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(146, 135)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(50, 13)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(146, 107)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(55, 13)
        Me.lblUsername.TabIndex = 9
        Me.lblUsername.Text = "User name:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(222, 76)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(285, 20)
        Me.txtServer.TabIndex = 1
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(146, 76)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(36, 13)
        Me.lblServer.TabIndex = 7
        Me.lblServer.Text = "Server:"
        '
        'lblDriver
        '
        Me.lblDriver.Location = New System.Drawing.Point(146, 45)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(33, 13)
        Me.lblDriver.TabIndex = 6
        Me.lblDriver.Text = "Driver:"
        '
        'PictureEdit2
        '
        Me.PictureEdit2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit2.EditValue = resources.GetObject("PictureEdit2.EditValue")
        Me.PictureEdit2.Location = New System.Drawing.Point(511, 3)
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit2.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit2.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem1.Text = "Connection Information"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Enter your connection information and click Next." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "If you are not sure which driver you should use, please contact your local data" & _
            "base administrator for assistance."
        SuperToolTip4.Items.Add(ToolTipTitleItem1)
        SuperToolTip4.Items.Add(ToolTipItem1)
        Me.PictureEdit2.SuperTip = SuperToolTip4
        Me.PictureEdit2.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(146, 16)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Connection Information"
        '
        'FileConnectionPage
        '
        Me.FileConnectionPage.Controls.Add(Me.grpOptions)
        Me.FileConnectionPage.Controls.Add(Me.llViewFileBasedConnectString)
        Me.FileConnectionPage.Controls.Add(Me.btnSelectFile)
        Me.FileConnectionPage.Controls.Add(Me.Panel6)
        Me.FileConnectionPage.Controls.Add(Me.txtOfficeFileName)
        Me.FileConnectionPage.Controls.Add(Me.LabelControl7)
        Me.FileConnectionPage.Controls.Add(Me.PictureEdit6)
        Me.FileConnectionPage.Controls.Add(Me.LabelControl8)
        Me.FileConnectionPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileConnectionPage.IsFinishPage = False
        Me.FileConnectionPage.Location = New System.Drawing.Point(0, 0)
        Me.FileConnectionPage.Name = "FileConnectionPage"
        Me.FileConnectionPage.Size = New System.Drawing.Size(568, 288)
        Me.FileConnectionPage.TabIndex = 6
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.txtAccessDatabasePassword)
        Me.grpOptions.Controls.Add(Me.lblDatabasePassword)
        Me.grpOptions.Controls.Add(Me.chkExcelHasColumnHeaders)
        Me.grpOptions.Controls.Add(Me.chkReadIntermixedColumnsAsText)
        Me.grpOptions.Controls.Add(Me.LabelControl6)
        Me.grpOptions.Controls.Add(Me.cboOfficeVersion)
        Me.grpOptions.Location = New System.Drawing.Point(141, 89)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(371, 167)
        Me.grpOptions.TabIndex = 75
        Me.grpOptions.Text = "Options"
        '
        'txtAccessDatabasePassword
        '
        Me.txtAccessDatabasePassword.Location = New System.Drawing.Point(148, 108)
        Me.txtAccessDatabasePassword.Name = "txtAccessDatabasePassword"
        Me.txtAccessDatabasePassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(8226)
        Me.txtAccessDatabasePassword.Size = New System.Drawing.Size(192, 20)
        Me.txtAccessDatabasePassword.TabIndex = 73
        Me.txtAccessDatabasePassword.ToolTip = "Leave blank if you have no Access Database password"
        '
        'lblDatabasePassword
        '
        Me.lblDatabasePassword.Location = New System.Drawing.Point(7, 111)
        Me.lblDatabasePassword.Name = "lblDatabasePassword"
        Me.lblDatabasePassword.Size = New System.Drawing.Size(135, 13)
        Me.lblDatabasePassword.TabIndex = 72
        Me.lblDatabasePassword.Text = "Access Database Password:"
        '
        'chkExcelHasColumnHeaders
        '
        Me.chkExcelHasColumnHeaders.EditValue = True
        Me.chkExcelHasColumnHeaders.Location = New System.Drawing.Point(5, 63)
        Me.chkExcelHasColumnHeaders.Name = "chkExcelHasColumnHeaders"
        Me.chkExcelHasColumnHeaders.Properties.Caption = "Excel sheet has column headers"
        Me.chkExcelHasColumnHeaders.Size = New System.Drawing.Size(342, 19)
        ToolTipTitleItem2.Text = "Excel Column Headers"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "When your Excel data contains column headers like in this example, check this box" & _
            "."
        ToolTipTitleItem3.LeftIndent = 6
        ToolTipTitleItem3.Text = "Help"
        SuperToolTip6.Items.Add(ToolTipTitleItem2)
        SuperToolTip6.Items.Add(ToolTipItem3)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip6.Items.Add(ToolTipTitleItem3)
        Me.chkExcelHasColumnHeaders.SuperTip = SuperToolTip6
        Me.chkExcelHasColumnHeaders.TabIndex = 1
        '
        'chkReadIntermixedColumnsAsText
        '
        Me.chkReadIntermixedColumnsAsText.Location = New System.Drawing.Point(5, 86)
        Me.chkReadIntermixedColumnsAsText.Name = "chkReadIntermixedColumnsAsText"
        Me.chkReadIntermixedColumnsAsText.Properties.Caption = "Read Intermixed columns as text"
        Me.chkReadIntermixedColumnsAsText.Size = New System.Drawing.Size(342, 19)
        ToolTipTitleItem4.Text = "Intermixed Columns"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "When you have a column with intermixed data types such as:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & _
            Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "b" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "c" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & _
            Global.Microsoft.VisualBasic.ChrW(10) & "Use this feature to read the mixed data as Text."
        ToolTipTitleItem5.LeftIndent = 6
        ToolTipTitleItem5.Text = "Help"
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        SuperToolTip2.Items.Add(ToolTipItem4)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip2.Items.Add(ToolTipTitleItem5)
        Me.chkReadIntermixedColumnsAsText.SuperTip = SuperToolTip2
        Me.chkReadIntermixedColumnsAsText.TabIndex = 2
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(7, 35)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl6.TabIndex = 71
        Me.LabelControl6.Text = "MS Office Version:"
        '
        'cboOfficeVersion
        '
        Me.cboOfficeVersion.EditValue = "Office 2003 and earlier"
        Me.cboOfficeVersion.Location = New System.Drawing.Point(101, 32)
        Me.cboOfficeVersion.Name = "cboOfficeVersion"
        Me.cboOfficeVersion.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOfficeVersion.Properties.Items.AddRange(New Object() {"Office 2003 and earlier", "Office 2007 and later"})
        Me.cboOfficeVersion.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboOfficeVersion.Size = New System.Drawing.Size(239, 20)
        Me.cboOfficeVersion.TabIndex = 0
        '
        'llViewFileBasedConnectString
        '
        Me.llViewFileBasedConnectString.AutoSize = True
        Me.llViewFileBasedConnectString.Location = New System.Drawing.Point(140, 264)
        Me.llViewFileBasedConnectString.Name = "llViewFileBasedConnectString"
        Me.llViewFileBasedConnectString.Size = New System.Drawing.Size(103, 13)
        Me.llViewFileBasedConnectString.TabIndex = 1
        Me.llViewFileBasedConnectString.TabStop = True
        Me.llViewFileBasedConnectString.Text = "View Connect String"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Location = New System.Drawing.Point(484, 52)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(28, 23)
        Me.btnSelectFile.TabIndex = 68
        Me.btnSelectFile.Text = " ... "
        Me.btnSelectFile.ToolTip = "Browse for a file..."
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(130, 288)
        Me.Panel6.TabIndex = 67
        '
        'txtOfficeFileName
        '
        Me.txtOfficeFileName.Location = New System.Drawing.Point(196, 53)
        Me.txtOfficeFileName.Name = "txtOfficeFileName"
        Me.txtOfficeFileName.Size = New System.Drawing.Size(285, 20)
        Me.txtOfficeFileName.TabIndex = 0
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(141, 56)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl7.TabIndex = 63
        Me.LabelControl7.Text = "File name:"
        '
        'PictureEdit6
        '
        Me.PictureEdit6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit6.EditValue = resources.GetObject("PictureEdit6.EditValue")
        Me.PictureEdit6.Location = New System.Drawing.Point(510, -1)
        Me.PictureEdit6.Name = "PictureEdit6"
        Me.PictureEdit6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit6.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit6.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit6.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem6.Text = "Connection Information"
        ToolTipItem6.Appearance.Image = CType(resources.GetObject("resource.Image4"), System.Drawing.Image)
        ToolTipItem6.Appearance.Options.UseImage = True
        ToolTipItem6.Image = CType(resources.GetObject("ToolTipItem5.Image"), System.Drawing.Image)
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Enter your connection information and click Next." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "If you are not sure which driver you should use, please contact your local data" & _
            "base administrator for assistance."
        SuperToolTip5.Items.Add(ToolTipTitleItem6)
        SuperToolTip5.Items.Add(ToolTipItem6)
        Me.PictureEdit6.SuperTip = SuperToolTip5
        Me.PictureEdit6.TabIndex = 62
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(141, 21)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl8.TabIndex = 61
        Me.LabelControl8.Text = "Connection Information"
        '
        'DBTypePage
        '
        Me.DBTypePage.Controls.Add(Me.PictureEdit1)
        Me.DBTypePage.Controls.Add(Me.GroupBox1)
        Me.DBTypePage.Controls.Add(Me.Label1)
        Me.DBTypePage.Controls.Add(Me.Panel1)
        Me.DBTypePage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DBTypePage.IsFinishPage = False
        Me.DBTypePage.Location = New System.Drawing.Point(0, 0)
        Me.DBTypePage.Name = "DBTypePage"
        Me.DBTypePage.Size = New System.Drawing.Size(568, 288)
        Me.DBTypePage.TabIndex = 1
        '
        'PictureEdit1
        '
        Me.PictureEdit1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit1.EditValue = resources.GetObject("PictureEdit1.EditValue")
        Me.PictureEdit1.Location = New System.Drawing.Point(503, 6)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem8.Text = "Connection Information"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Select the driver you would like to use" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to connect to your database system. " & _
            " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "If you are not sure which driver you should use, please contact your local data" & _
            "base administrator for assistance."
        SuperToolTip3.Items.Add(ToolTipTitleItem8)
        SuperToolTip3.Items.Add(ToolTipItem2)
        Me.PictureEdit1.SuperTip = SuperToolTip3
        Me.PictureEdit1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoAccess)
        Me.GroupBox1.Controls.Add(Me.rdoExcel)
        Me.GroupBox1.Controls.Add(Me.rdoOLEDB)
        Me.GroupBox1.Controls.Add(Me.rdoODBC)
        Me.GroupBox1.Controls.Add(Me.rdoOracle)
        Me.GroupBox1.Controls.Add(Me.rdoMSSQL)
        Me.GroupBox1.Location = New System.Drawing.Point(149, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(323, 164)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Database connection types"
        '
        'rdoAccess
        '
        Me.rdoAccess.AutoSize = True
        Me.rdoAccess.Location = New System.Drawing.Point(8, 43)
        Me.rdoAccess.Name = "rdoAccess"
        Me.rdoAccess.Size = New System.Drawing.Size(164, 17)
        Me.rdoAccess.TabIndex = 1
        Me.rdoAccess.Text = "Microsoft Access™ Database"
        Me.rdoAccess.UseVisualStyleBackColor = True
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.Checked = True
        Me.rdoExcel.Location = New System.Drawing.Point(8, 20)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(171, 17)
        Me.rdoExcel.TabIndex = 0
        Me.rdoExcel.TabStop = True
        Me.rdoExcel.Text = "Microsoft Excel™ Spreadsheet"
        Me.rdoExcel.UseVisualStyleBackColor = True
        '
        'rdoOLEDB
        '
        Me.rdoOLEDB.AutoSize = True
        Me.rdoOLEDB.Location = New System.Drawing.Point(8, 91)
        Me.rdoOLEDB.Name = "rdoOLEDB"
        Me.rdoOLEDB.Size = New System.Drawing.Size(92, 17)
        Me.rdoOLEDB.TabIndex = 3
        Me.rdoOLEDB.Text = "OLE DB Driver"
        Me.rdoOLEDB.UseVisualStyleBackColor = True
        '
        'rdoODBC
        '
        Me.rdoODBC.AutoSize = True
        Me.rdoODBC.Location = New System.Drawing.Point(8, 68)
        Me.rdoODBC.Name = "rdoODBC"
        Me.rdoODBC.Size = New System.Drawing.Size(115, 17)
        Me.rdoODBC.TabIndex = 2
        Me.rdoODBC.Text = "ODBC Data Source"
        Me.rdoODBC.UseVisualStyleBackColor = True
        '
        'rdoOracle
        '
        Me.rdoOracle.AutoSize = True
        Me.rdoOracle.Location = New System.Drawing.Point(8, 137)
        Me.rdoOracle.Name = "rdoOracle"
        Me.rdoOracle.Size = New System.Drawing.Size(115, 17)
        Me.rdoOracle.TabIndex = 5
        Me.rdoOracle.Text = "Oracle™ Database"
        Me.rdoOracle.UseVisualStyleBackColor = True
        '
        'rdoMSSQL
        '
        Me.rdoMSSQL.AutoSize = True
        Me.rdoMSSQL.Location = New System.Drawing.Point(8, 114)
        Me.rdoMSSQL.Name = "rdoMSSQL"
        Me.rdoMSSQL.Size = New System.Drawing.Size(131, 17)
        Me.rdoMSSQL.TabIndex = 4
        Me.rdoMSSQL.Text = "Microsoft Sql Server™"
        Me.rdoMSSQL.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(146, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(326, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "How would you like to connect to your local data source?"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(130, 288)
        Me.Panel1.TabIndex = 0
        '
        'FinishedPage
        '
        Me.FinishedPage.Controls.Add(Me.llPreviewTheData)
        Me.FinishedPage.Controls.Add(Me.llExpandSQLWindow)
        Me.FinishedPage.Controls.Add(Me.lblQuery)
        Me.FinishedPage.Controls.Add(Me.txtSQLStatement)
        Me.FinishedPage.Controls.Add(Me.rdoAutoOrSupplySQL)
        Me.FinishedPage.Controls.Add(Me.Panel5)
        Me.FinishedPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FinishedPage.IsFinishPage = True
        Me.FinishedPage.Location = New System.Drawing.Point(0, 0)
        Me.FinishedPage.Name = "FinishedPage"
        Me.FinishedPage.Size = New System.Drawing.Size(568, 288)
        Me.FinishedPage.TabIndex = 5
        '
        'llPreviewTheData
        '
        Me.llPreviewTheData.Location = New System.Drawing.Point(439, 260)
        Me.llPreviewTheData.Name = "llPreviewTheData"
        Me.llPreviewTheData.Size = New System.Drawing.Size(107, 23)
        Me.llPreviewTheData.TabIndex = 66
        Me.llPreviewTheData.Text = "Preview the data"
        '
        'llExpandSQLWindow
        '
        Me.llExpandSQLWindow.Location = New System.Drawing.Point(146, 260)
        Me.llExpandSQLWindow.Name = "llExpandSQLWindow"
        Me.llExpandSQLWindow.Size = New System.Drawing.Size(96, 23)
        Me.llExpandSQLWindow.TabIndex = 65
        Me.llExpandSQLWindow.Text = "Expand Window"
        '
        'lblQuery
        '
        Me.lblQuery.Location = New System.Drawing.Point(146, 67)
        Me.lblQuery.Name = "lblQuery"
        Me.lblQuery.Size = New System.Drawing.Size(34, 13)
        Me.lblQuery.TabIndex = 64
        Me.lblQuery.Text = "Query:"
        '
        'txtSQLStatement
        '
        Me.txtSQLStatement.Location = New System.Drawing.Point(145, 83)
        Me.txtSQLStatement.Name = "txtSQLStatement"
        Me.txtSQLStatement.Properties.AcceptsTab = True
        Me.txtSQLStatement.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLStatement.Properties.Appearance.Options.UseFont = True
        Me.txtSQLStatement.Size = New System.Drawing.Size(401, 171)
        Me.txtSQLStatement.TabIndex = 2
        '
        'rdoAutoOrSupplySQL
        '
        Me.rdoAutoOrSupplySQL.EditValue = "AUTO"
        Me.rdoAutoOrSupplySQL.Location = New System.Drawing.Point(145, 8)
        Me.rdoAutoOrSupplySQL.Name = "rdoAutoOrSupplySQL"
        Me.rdoAutoOrSupplySQL.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("AUTO", "Use the auto generated query"), New DevExpress.XtraEditors.Controls.RadioGroupItem("SQL", "I will supply the query statement")})
        Me.rdoAutoOrSupplySQL.Size = New System.Drawing.Size(401, 52)
        Me.rdoAutoOrSupplySQL.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(130, 288)
        Me.Panel5.TabIndex = 61
        '
        'SelectFieldsPage
        '
        Me.SelectFieldsPage.Controls.Add(Me.btnMoveDown)
        Me.SelectFieldsPage.Controls.Add(Me.btnMoveUp)
        Me.SelectFieldsPage.Controls.Add(Me.Label2)
        Me.SelectFieldsPage.Controls.Add(Me.btnRemoveAllFld)
        Me.SelectFieldsPage.Controls.Add(Me.btnRemoveOneFld)
        Me.SelectFieldsPage.Controls.Add(Me.btnSelectAllFld)
        Me.SelectFieldsPage.Controls.Add(Me.btnSelectOneFld)
        Me.SelectFieldsPage.Controls.Add(Me.slFields)
        Me.SelectFieldsPage.Controls.Add(Me.alFields)
        Me.SelectFieldsPage.Controls.Add(Me.Label10)
        Me.SelectFieldsPage.Controls.Add(Me.Label11)
        Me.SelectFieldsPage.Controls.Add(Me.Panel7)
        Me.SelectFieldsPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectFieldsPage.IsFinishPage = False
        Me.SelectFieldsPage.Location = New System.Drawing.Point(0, 0)
        Me.SelectFieldsPage.Name = "SelectFieldsPage"
        Me.SelectFieldsPage.Size = New System.Drawing.Size(568, 288)
        Me.SelectFieldsPage.TabIndex = 7
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(515, 101)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(36, 39)
        Me.btnMoveDown.TabIndex = 73
        Me.btnMoveDown.ToolTip = "Move selected field down"
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(515, 56)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(36, 39)
        Me.btnMoveUp.TabIndex = 72
        Me.btnMoveUp.ToolTip = "Move selected field up"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(140, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(268, 13)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Select the fields that you would like to include:"
        '
        'btnRemoveAllFld
        '
        Me.btnRemoveAllFld.Location = New System.Drawing.Point(308, 181)
        Me.btnRemoveAllFld.Name = "btnRemoveAllFld"
        Me.btnRemoveAllFld.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveAllFld.TabIndex = 4
        Me.btnRemoveAllFld.Text = "<<"
        '
        'btnRemoveOneFld
        '
        Me.btnRemoveOneFld.Location = New System.Drawing.Point(308, 152)
        Me.btnRemoveOneFld.Name = "btnRemoveOneFld"
        Me.btnRemoveOneFld.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveOneFld.TabIndex = 3
        Me.btnRemoveOneFld.Text = "<"
        '
        'btnSelectAllFld
        '
        Me.btnSelectAllFld.Location = New System.Drawing.Point(308, 101)
        Me.btnSelectAllFld.Name = "btnSelectAllFld"
        Me.btnSelectAllFld.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectAllFld.TabIndex = 2
        Me.btnSelectAllFld.Text = ">>"
        '
        'btnSelectOneFld
        '
        Me.btnSelectOneFld.Location = New System.Drawing.Point(308, 72)
        Me.btnSelectOneFld.Name = "btnSelectOneFld"
        Me.btnSelectOneFld.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectOneFld.TabIndex = 1
        Me.btnSelectOneFld.Text = ">"
        '
        'slFields
        '
        Me.slFields.FormattingEnabled = True
        Me.slFields.Location = New System.Drawing.Point(354, 56)
        Me.slFields.Name = "slFields"
        Me.slFields.Size = New System.Drawing.Size(155, 212)
        Me.slFields.TabIndex = 5
        '
        'alFields
        '
        Me.alFields.FormattingEnabled = True
        Me.alFields.Location = New System.Drawing.Point(143, 56)
        Me.alFields.Name = "alFields"
        Me.alFields.Size = New System.Drawing.Size(155, 212)
        Me.alFields.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(140, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "Available Fields:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(351, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 66
        Me.Label11.Text = "Selected Fields:"
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(130, 288)
        Me.Panel7.TabIndex = 62
        '
        'SelectTablesPage
        '
        Me.SelectTablesPage.Controls.Add(Me.btnShowAllTables)
        Me.SelectTablesPage.Controls.Add(Me.btnApply)
        Me.SelectTablesPage.Controls.Add(Me.Panel4)
        Me.SelectTablesPage.Controls.Add(Me.txtFilter)
        Me.SelectTablesPage.Controls.Add(Me.LabelControl4)
        Me.SelectTablesPage.Controls.Add(Me.lstTables)
        Me.SelectTablesPage.Controls.Add(Me.lblSelectTableViewSheet)
        Me.SelectTablesPage.Controls.Add(Me.lblTableCount)
        Me.SelectTablesPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectTablesPage.IsFinishPage = False
        Me.SelectTablesPage.Location = New System.Drawing.Point(0, 0)
        Me.SelectTablesPage.Name = "SelectTablesPage"
        Me.SelectTablesPage.Size = New System.Drawing.Size(568, 288)
        Me.SelectTablesPage.TabIndex = 4
        '
        'btnShowAllTables
        '
        Me.btnShowAllTables.Location = New System.Drawing.Point(484, 249)
        Me.btnShowAllTables.Name = "btnShowAllTables"
        Me.btnShowAllTables.Size = New System.Drawing.Size(60, 23)
        Me.btnShowAllTables.TabIndex = 3
        Me.btnShowAllTables.Text = "Show All"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(418, 249)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(60, 23)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(130, 288)
        Me.Panel4.TabIndex = 61
        '
        'txtFilter
        '
        Me.txtFilter.EditValue = "*"
        Me.txtFilter.Location = New System.Drawing.Point(184, 250)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(228, 20)
        Me.txtFilter.TabIndex = 1
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(150, 250)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl4.TabIndex = 10
        Me.LabelControl4.Text = "Filter:"
        '
        'lstTables
        '
        Me.lstTables.Location = New System.Drawing.Point(150, 45)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(394, 190)
        Me.lstTables.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstTables.TabIndex = 0
        '
        'lblSelectTableViewSheet
        '
        Me.lblSelectTableViewSheet.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectTableViewSheet.Location = New System.Drawing.Point(150, 26)
        Me.lblSelectTableViewSheet.Name = "lblSelectTableViewSheet"
        Me.lblSelectTableViewSheet.Size = New System.Drawing.Size(136, 13)
        Me.lblSelectTableViewSheet.TabIndex = 7
        Me.lblSelectTableViewSheet.Text = "Select the table or view:"
        '
        'lblTableCount
        '
        Me.lblTableCount.AutoSize = True
        Me.lblTableCount.Location = New System.Drawing.Point(448, 28)
        Me.lblTableCount.Name = "lblTableCount"
        Me.lblTableCount.Size = New System.Drawing.Size(40, 13)
        Me.lblTableCount.TabIndex = 22
        Me.lblTableCount.Text = "Count:"
        Me.lblTableCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SelectDBPage
        '
        Me.SelectDBPage.Controls.Add(Me.Panel3)
        Me.SelectDBPage.Controls.Add(Me.lstCatalogs)
        Me.SelectDBPage.Controls.Add(Me.lblDatabase)
        Me.SelectDBPage.Controls.Add(Me.LabelControl2)
        Me.SelectDBPage.Controls.Add(Me.PictureEdit3)
        Me.SelectDBPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectDBPage.IsFinishPage = False
        Me.SelectDBPage.Location = New System.Drawing.Point(0, 0)
        Me.SelectDBPage.Name = "SelectDBPage"
        Me.SelectDBPage.Size = New System.Drawing.Size(568, 288)
        Me.SelectDBPage.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(130, 288)
        Me.Panel3.TabIndex = 61
        '
        'lstCatalogs
        '
        Me.lstCatalogs.Location = New System.Drawing.Point(142, 73)
        Me.lstCatalogs.Name = "lstCatalogs"
        Me.lstCatalogs.Size = New System.Drawing.Size(411, 197)
        Me.lstCatalogs.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstCatalogs.TabIndex = 0
        '
        'lblDatabase
        '
        Me.lblDatabase.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabase.Location = New System.Drawing.Point(142, 53)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(104, 13)
        Me.lblDatabase.TabIndex = 7
        Me.lblDatabase.Text = "Select a database:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(142, 16)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "Connection Successful!"
        '
        'PictureEdit3
        '
        Me.PictureEdit3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit3.EditValue = resources.GetObject("PictureEdit3.EditValue")
        Me.PictureEdit3.Location = New System.Drawing.Point(503, 6)
        Me.PictureEdit3.Name = "PictureEdit3"
        Me.PictureEdit3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit3.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit3.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem7.Text = "Connection Information"
        ToolTipItem7.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem7.Appearance.Options.UseImage = True
        ToolTipItem7.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem7.Text = "You have successfully connected to your database system!  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If your data" & _
            "base system contains multiple catalogs, please select the catalog(s) you would li" & _
            "ke to work with." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip1.Items.Add(ToolTipTitleItem7)
        SuperToolTip1.Items.Add(ToolTipItem7)
        Me.PictureEdit3.SuperTip = SuperToolTip1
        Me.PictureEdit3.TabIndex = 5
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "This wizard will assist you in connecting to your local data source."
        Me.Header1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        Me.Header1.Location = New System.Drawing.Point(0, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(568, 48)
        Me.Header1.TabIndex = 2
        Me.Header1.Title = "Local Data Source Wizard"
        '
        'LocalDataSourceQueryWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 384)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LocalDataSourceQueryWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Local Data Source Wizard"
        Me.Wizard1.ResumeLayout(False)
        Me.ConnectionInfoPage.ResumeLayout(False)
        Me.ConnectionInfoPage.PerformLayout()
        Me.ddFavs.ResumeLayout(False)
        CType(Me.txtCatalog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOtherParams.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FileConnectionPage.ResumeLayout(False)
        Me.FileConnectionPage.PerformLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        CType(Me.txtAccessDatabasePassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExcelHasColumnHeaders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadIntermixedColumnsAsText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOfficeVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficeFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DBTypePage.ResumeLayout(False)
        Me.DBTypePage.PerformLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FinishedPage.ResumeLayout(False)
        Me.FinishedPage.PerformLayout()
        CType(Me.txtSQLStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoAutoOrSupplySQL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectFieldsPage.ResumeLayout(False)
        Me.SelectFieldsPage.PerformLayout()
        Me.SelectTablesPage.ResumeLayout(False)
        Me.SelectTablesPage.PerformLayout()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectDBPage.ResumeLayout(False)
        Me.SelectDBPage.PerformLayout()
        CType(Me.lstCatalogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
