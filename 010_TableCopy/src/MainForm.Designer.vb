<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.lblBitness = New System.Windows.Forms.Label
        Me.btnMappings = New DevExpress.XtraEditors.SimpleButton
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.Wizard = New DevExpress.XtraWizard.WizardControl
        Me.wpSource = New DevExpress.XtraWizard.WelcomeWizardPage
        Me.txtSourceFilter = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboSourceMappingType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.btnSourceFavorites = New DevExpress.XtraEditors.SimpleButton
        Me.btnSourceGetFile = New DevExpress.XtraEditors.SimpleButton
        Me.cboSourceDateFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.btnTestSourceConnection = New System.Windows.Forms.LinkLabel
        Me.btnGetSourceCatalogs = New DevExpress.XtraEditors.SimpleButton
        Me.cboSourceDrivers = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboSourceDatabaseType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.lblSourceCatalog = New DevExpress.XtraEditors.LabelControl
        Me.txtSourceCatalog = New DevExpress.XtraEditors.TextEdit
        Me.btnViewSourceConnectString = New System.Windows.Forms.LinkLabel
        Me.txtSourceOtherParams = New DevExpress.XtraEditors.TextEdit
        Me.lblOtherParams = New DevExpress.XtraEditors.LabelControl
        Me.txtSourcePassword = New DevExpress.XtraEditors.TextEdit
        Me.txtSourceUserName = New DevExpress.XtraEditors.TextEdit
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl
        Me.lblUsername = New DevExpress.XtraEditors.LabelControl
        Me.txtSourceServer = New DevExpress.XtraEditors.TextEdit
        Me.lblSourceServer = New DevExpress.XtraEditors.LabelControl
        Me.lblSourceDriver = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.wpSelectTables = New DevExpress.XtraWizard.WizardPage
        Me.lstTables = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.wpCopyProcess = New DevExpress.XtraWizard.CompletionWizardPage
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnOptions = New DevExpress.XtraEditors.SimpleButton
        Me.btnViewLog = New DevExpress.XtraEditors.SimpleButton
        Me.btnStop = New DevExpress.XtraEditors.SimpleButton
        Me.btnStart = New DevExpress.XtraEditors.SimpleButton
        Me.wpDestination = New DevExpress.XtraWizard.WizardPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboDestMappingType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl
        Me.btnDestFavorites = New DevExpress.XtraEditors.SimpleButton
        Me.btnDestGetFile = New DevExpress.XtraEditors.SimpleButton
        Me.cboDestDateFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.btnTestDestConnection = New System.Windows.Forms.LinkLabel
        Me.btnGetDestCatalogs = New DevExpress.XtraEditors.SimpleButton
        Me.cboDestDrivers = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboDestDatabaseType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.lblDestCatalog = New DevExpress.XtraEditors.LabelControl
        Me.txtDestCatalog = New DevExpress.XtraEditors.TextEdit
        Me.btnViewDestConnectString = New System.Windows.Forms.LinkLabel
        Me.txtDestOtherParams = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.txtDestPassword = New DevExpress.XtraEditors.TextEdit
        Me.txtDestUserName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.txtDestServer = New DevExpress.XtraEditors.TextEdit
        Me.lblDestServer = New DevExpress.XtraEditors.LabelControl
        Me.lblDestDriver = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.TopPanel.SuspendLayout()
        CType(Me.Wizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard.SuspendLayout()
        Me.wpSource.SuspendLayout()
        CType(Me.txtSourceFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSourceMappingType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSourceDateFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSourceDrivers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSourceDatabaseType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceCatalog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceOtherParams.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourcePassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSelectTables.SuspendLayout()
        CType(Me.lstTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpCopyProcess.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.wpDestination.SuspendLayout()
        CType(Me.cboDestMappingType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDestDateFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDestDrivers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDestDatabaseType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestCatalog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestOtherParams.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.White
        Me.TopPanel.BackgroundImage = CType(resources.GetObject("TopPanel.BackgroundImage"), System.Drawing.Image)
        Me.TopPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TopPanel.Controls.Add(Me.lblBitness)
        Me.TopPanel.Controls.Add(Me.btnMappings)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(539, 65)
        Me.TopPanel.TabIndex = 0
        '
        'lblBitness
        '
        Me.lblBitness.BackColor = System.Drawing.Color.Transparent
        Me.lblBitness.ForeColor = System.Drawing.Color.White
        Me.lblBitness.Location = New System.Drawing.Point(82, 39)
        Me.lblBitness.Name = "lblBitness"
        Me.lblBitness.Size = New System.Drawing.Size(61, 13)
        Me.lblBitness.TabIndex = 80
        Me.lblBitness.Text = "32-bit"
        Me.lblBitness.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMappings
        '
        Me.btnMappings.Location = New System.Drawing.Point(401, 41)
        Me.btnMappings.Name = "btnMappings"
        Me.btnMappings.Size = New System.Drawing.Size(132, 20)
        Me.btnMappings.TabIndex = 79
        Me.btnMappings.Text = "Data Type Mappings"
        '
        'BottomPanel
        '
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 613)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(539, 4)
        Me.BottomPanel.TabIndex = 1
        '
        'Wizard
        '
        Me.Wizard.Controls.Add(Me.wpSource)
        Me.Wizard.Controls.Add(Me.wpSelectTables)
        Me.Wizard.Controls.Add(Me.wpCopyProcess)
        Me.Wizard.Controls.Add(Me.wpDestination)
        Me.Wizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard.Location = New System.Drawing.Point(0, 65)
        Me.Wizard.Name = "Wizard"
        Me.Wizard.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.wpSource, Me.wpSelectTables, Me.wpDestination, Me.wpCopyProcess})
        Me.Wizard.Size = New System.Drawing.Size(539, 548)
        Me.Wizard.Text = "< Back"
        Me.Wizard.WizardStyle = DevExpress.XtraWizard.WizardStyle.WizardAero
        '
        'wpSource
        '
        Me.wpSource.Controls.Add(Me.txtSourceFilter)
        Me.wpSource.Controls.Add(Me.LabelControl12)
        Me.wpSource.Controls.Add(Me.Label8)
        Me.wpSource.Controls.Add(Me.cboSourceMappingType)
        Me.wpSource.Controls.Add(Me.LabelControl9)
        Me.wpSource.Controls.Add(Me.btnSourceFavorites)
        Me.wpSource.Controls.Add(Me.btnSourceGetFile)
        Me.wpSource.Controls.Add(Me.cboSourceDateFormat)
        Me.wpSource.Controls.Add(Me.LabelControl4)
        Me.wpSource.Controls.Add(Me.btnTestSourceConnection)
        Me.wpSource.Controls.Add(Me.btnGetSourceCatalogs)
        Me.wpSource.Controls.Add(Me.cboSourceDrivers)
        Me.wpSource.Controls.Add(Me.cboSourceDatabaseType)
        Me.wpSource.Controls.Add(Me.LabelControl2)
        Me.wpSource.Controls.Add(Me.lblSourceCatalog)
        Me.wpSource.Controls.Add(Me.txtSourceCatalog)
        Me.wpSource.Controls.Add(Me.btnViewSourceConnectString)
        Me.wpSource.Controls.Add(Me.txtSourceOtherParams)
        Me.wpSource.Controls.Add(Me.lblOtherParams)
        Me.wpSource.Controls.Add(Me.txtSourcePassword)
        Me.wpSource.Controls.Add(Me.txtSourceUserName)
        Me.wpSource.Controls.Add(Me.lblPassword)
        Me.wpSource.Controls.Add(Me.lblUsername)
        Me.wpSource.Controls.Add(Me.txtSourceServer)
        Me.wpSource.Controls.Add(Me.lblSourceServer)
        Me.wpSource.Controls.Add(Me.lblSourceDriver)
        Me.wpSource.Controls.Add(Me.LabelControl1)
        Me.wpSource.Controls.Add(Me.Label1)
        Me.wpSource.IntroductionText = "This wizard simplifies the movement of data from any database to any database"
        Me.wpSource.Name = "wpSource"
        Me.wpSource.Size = New System.Drawing.Size(479, 386)
        Me.wpSource.Text = "Welcome to the Table Copy Wizard"
        '
        'txtSourceFilter
        '
        Me.txtSourceFilter.EditValue = "*"
        Me.txtSourceFilter.Location = New System.Drawing.Point(99, 323)
        Me.txtSourceFilter.Name = "txtSourceFilter"
        Me.txtSourceFilter.Size = New System.Drawing.Size(317, 20)
        ToolTipTitleItem1.Text = "Filter"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.txtSourceFilter.SuperTip = SuperToolTip1
        Me.txtSourceFilter.TabIndex = 11
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(24, 327)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl12.TabIndex = 86
        Me.LabelControl12.Text = "Filter:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(421, 276)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem2.Text = "Enter a valid date format"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = resources.GetString("ToolTipItem2.Text")
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label8, SuperToolTip2)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "?"
        '
        'cboSourceMappingType
        '
        Me.cboSourceMappingType.Location = New System.Drawing.Point(99, 71)
        Me.cboSourceMappingType.Name = "cboSourceMappingType"
        Me.cboSourceMappingType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSourceMappingType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSourceMappingType.Size = New System.Drawing.Size(317, 20)
        Me.cboSourceMappingType.TabIndex = 1
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(23, 75)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(71, 13)
        Me.LabelControl9.TabIndex = 84
        Me.LabelControl9.Text = "Mapping Type:"
        '
        'btnSourceFavorites
        '
        Me.btnSourceFavorites.Image = CType(resources.GetObject("btnSourceFavorites.Image"), System.Drawing.Image)
        Me.btnSourceFavorites.Location = New System.Drawing.Point(434, 10)
        Me.btnSourceFavorites.Name = "btnSourceFavorites"
        Me.btnSourceFavorites.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem3.Text = "Favorite Connections"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Click here to select or add database connections that you use on a regular basis" & _
            ""
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.btnSourceFavorites.SuperTip = SuperToolTip3
        Me.btnSourceFavorites.TabIndex = 82
        '
        'btnSourceGetFile
        '
        Me.btnSourceGetFile.Location = New System.Drawing.Point(420, 154)
        Me.btnSourceGetFile.Name = "btnSourceGetFile"
        Me.btnSourceGetFile.Size = New System.Drawing.Size(25, 23)
        Me.btnSourceGetFile.TabIndex = 4
        Me.btnSourceGetFile.Text = " ... "
        '
        'cboSourceDateFormat
        '
        Me.cboSourceDateFormat.EditValue = "MM/dd/yyyy"
        Me.cboSourceDateFormat.Location = New System.Drawing.Point(99, 272)
        Me.cboSourceDateFormat.Name = "cboSourceDateFormat"
        Me.cboSourceDateFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSourceDateFormat.Properties.Items.AddRange(New Object() {"MM/dd/yyyy", "dd-MMM-yyyy", "yyyy-MM-dd"})
        Me.cboSourceDateFormat.Size = New System.Drawing.Size(317, 20)
        Me.cboSourceDateFormat.TabIndex = 8
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(23, 275)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl4.TabIndex = 80
        Me.LabelControl4.Text = "Date Format: "
        '
        'btnTestSourceConnection
        '
        Me.btnTestSourceConnection.AutoSize = True
        Me.btnTestSourceConnection.BackColor = System.Drawing.Color.Transparent
        Me.btnTestSourceConnection.Location = New System.Drawing.Point(360, 361)
        Me.btnTestSourceConnection.Name = "btnTestSourceConnection"
        Me.btnTestSourceConnection.Size = New System.Drawing.Size(85, 13)
        Me.btnTestSourceConnection.TabIndex = 13
        Me.btnTestSourceConnection.TabStop = True
        Me.btnTestSourceConnection.Text = "Test Connection"
        '
        'btnGetSourceCatalogs
        '
        Me.btnGetSourceCatalogs.Location = New System.Drawing.Point(420, 296)
        Me.btnGetSourceCatalogs.Name = "btnGetSourceCatalogs"
        Me.btnGetSourceCatalogs.Size = New System.Drawing.Size(25, 23)
        Me.btnGetSourceCatalogs.TabIndex = 10
        Me.btnGetSourceCatalogs.Text = " ... "
        '
        'cboSourceDrivers
        '
        Me.cboSourceDrivers.Location = New System.Drawing.Point(99, 95)
        Me.cboSourceDrivers.Name = "cboSourceDrivers"
        Me.cboSourceDrivers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSourceDrivers.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSourceDrivers.Size = New System.Drawing.Size(317, 20)
        Me.cboSourceDrivers.TabIndex = 2
        '
        'cboSourceDatabaseType
        '
        Me.cboSourceDatabaseType.Location = New System.Drawing.Point(99, 47)
        Me.cboSourceDatabaseType.Name = "cboSourceDatabaseType"
        Me.cboSourceDatabaseType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSourceDatabaseType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSourceDatabaseType.Size = New System.Drawing.Size(317, 20)
        Me.cboSourceDatabaseType.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(23, 47)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl2.TabIndex = 74
        Me.LabelControl2.Text = "Database:"
        '
        'lblSourceCatalog
        '
        Me.lblSourceCatalog.Location = New System.Drawing.Point(23, 300)
        Me.lblSourceCatalog.Name = "lblSourceCatalog"
        Me.lblSourceCatalog.Size = New System.Drawing.Size(41, 13)
        Me.lblSourceCatalog.TabIndex = 73
        Me.lblSourceCatalog.Text = "Catalog:"
        '
        'txtSourceCatalog
        '
        Me.txtSourceCatalog.Location = New System.Drawing.Point(99, 297)
        Me.txtSourceCatalog.Name = "txtSourceCatalog"
        Me.txtSourceCatalog.Size = New System.Drawing.Size(317, 20)
        Me.txtSourceCatalog.TabIndex = 9
        '
        'btnViewSourceConnectString
        '
        Me.btnViewSourceConnectString.AutoSize = True
        Me.btnViewSourceConnectString.BackColor = System.Drawing.Color.Transparent
        Me.btnViewSourceConnectString.Location = New System.Drawing.Point(20, 361)
        Me.btnViewSourceConnectString.Name = "btnViewSourceConnectString"
        Me.btnViewSourceConnectString.Size = New System.Drawing.Size(103, 13)
        Me.btnViewSourceConnectString.TabIndex = 12
        Me.btnViewSourceConnectString.TabStop = True
        Me.btnViewSourceConnectString.Text = "View Connect String"
        '
        'txtSourceOtherParams
        '
        Me.txtSourceOtherParams.Location = New System.Drawing.Point(99, 246)
        Me.txtSourceOtherParams.Name = "txtSourceOtherParams"
        Me.txtSourceOtherParams.Size = New System.Drawing.Size(317, 20)
        Me.txtSourceOtherParams.TabIndex = 7
        '
        'lblOtherParams
        '
        Me.lblOtherParams.Location = New System.Drawing.Point(23, 247)
        Me.lblOtherParams.Name = "lblOtherParams"
        Me.lblOtherParams.Size = New System.Drawing.Size(70, 13)
        Me.lblOtherParams.TabIndex = 65
        Me.lblOtherParams.Text = "Other Params:"
        '
        'txtSourcePassword
        '
        Me.txtSourcePassword.Location = New System.Drawing.Point(99, 216)
        Me.txtSourcePassword.Name = "txtSourcePassword"
        Me.txtSourcePassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSourcePassword.Size = New System.Drawing.Size(317, 20)
        Me.txtSourcePassword.TabIndex = 6
        '
        'txtSourceUserName
        '
        Me.txtSourceUserName.Location = New System.Drawing.Point(99, 188)
        Me.txtSourceUserName.Name = "txtSourceUserName"
        Me.txtSourceUserName.Size = New System.Drawing.Size(317, 20)
        Me.txtSourceUserName.TabIndex = 5
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(23, 216)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(50, 13)
        Me.lblPassword.TabIndex = 64
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(23, 188)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(55, 13)
        Me.lblUsername.TabIndex = 63
        Me.lblUsername.Text = "User name:"
        '
        'txtSourceServer
        '
        Me.txtSourceServer.Location = New System.Drawing.Point(99, 157)
        Me.txtSourceServer.Name = "txtSourceServer"
        Me.txtSourceServer.Size = New System.Drawing.Size(317, 20)
        Me.txtSourceServer.TabIndex = 3
        '
        'lblSourceServer
        '
        Me.lblSourceServer.Location = New System.Drawing.Point(23, 157)
        Me.lblSourceServer.Name = "lblSourceServer"
        Me.lblSourceServer.Size = New System.Drawing.Size(36, 13)
        Me.lblSourceServer.TabIndex = 62
        Me.lblSourceServer.Text = "Server:"
        '
        'lblSourceDriver
        '
        Me.lblSourceDriver.Location = New System.Drawing.Point(23, 99)
        Me.lblSourceDriver.Name = "lblSourceDriver"
        Me.lblSourceDriver.Size = New System.Drawing.Size(33, 13)
        Me.lblSourceDriver.TabIndex = 61
        Me.lblSourceDriver.Text = "Driver:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(23, 132)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl1.TabIndex = 60
        Me.LabelControl1.Text = "Connection Information"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source Database"
        '
        'wpSelectTables
        '
        Me.wpSelectTables.Controls.Add(Me.lstTables)
        Me.wpSelectTables.Controls.Add(Me.Label3)
        Me.wpSelectTables.MinSize = New System.Drawing.Size(0, 364)
        Me.wpSelectTables.Name = "wpSelectTables"
        Me.wpSelectTables.Size = New System.Drawing.Size(479, 386)
        Me.wpSelectTables.Text = "Tables to Copy"
        '
        'lstTables
        '
        Me.lstTables.Location = New System.Drawing.Point(14, 47)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(451, 322)
        Me.lstTables.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.Label3.Location = New System.Drawing.Point(10, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Select the tables to copy"
        '
        'wpCopyProcess
        '
        Me.wpCopyProcess.Controls.Add(Me.grd)
        Me.wpCopyProcess.Controls.Add(Me.Panel2)
        Me.wpCopyProcess.Controls.Add(Me.Panel1)
        Me.wpCopyProcess.Name = "wpCopyProcess"
        Me.wpCopyProcess.Size = New System.Drawing.Size(479, 386)
        Me.wpCopyProcess.Text = "Copy Process"
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(0, 40)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(479, 342)
        Me.grd.TabIndex = 2
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsNavigation.AutoMoveRowFocus = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.grd
        Me.GridView2.Name = "GridView2"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 382)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(479, 4)
        Me.Panel2.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnOptions)
        Me.Panel1.Controls.Add(Me.btnViewLog)
        Me.Panel1.Controls.Add(Me.btnStop)
        Me.Panel1.Controls.Add(Me.btnStart)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 40)
        Me.Panel1.TabIndex = 0
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(8, 5)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(57, 27)
        Me.btnOptions.TabIndex = 82
        Me.btnOptions.Text = "Options"
        '
        'btnViewLog
        '
        Me.btnViewLog.Location = New System.Drawing.Point(71, 5)
        Me.btnViewLog.Name = "btnViewLog"
        Me.btnViewLog.Size = New System.Drawing.Size(57, 27)
        Me.btnViewLog.TabIndex = 81
        Me.btnViewLog.Text = "View Log"
        Me.btnViewLog.Visible = False
        '
        'btnStop
        '
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(417, 5)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(57, 27)
        Me.btnStop.TabIndex = 80
        Me.btnStop.Text = "Stop"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(354, 5)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(57, 27)
        Me.btnStart.TabIndex = 79
        Me.btnStart.Text = "Start"
        '
        'wpDestination
        '
        Me.wpDestination.Controls.Add(Me.Label4)
        Me.wpDestination.Controls.Add(Me.cboDestMappingType)
        Me.wpDestination.Controls.Add(Me.LabelControl10)
        Me.wpDestination.Controls.Add(Me.btnDestFavorites)
        Me.wpDestination.Controls.Add(Me.btnDestGetFile)
        Me.wpDestination.Controls.Add(Me.cboDestDateFormat)
        Me.wpDestination.Controls.Add(Me.LabelControl5)
        Me.wpDestination.Controls.Add(Me.btnTestDestConnection)
        Me.wpDestination.Controls.Add(Me.btnGetDestCatalogs)
        Me.wpDestination.Controls.Add(Me.cboDestDrivers)
        Me.wpDestination.Controls.Add(Me.cboDestDatabaseType)
        Me.wpDestination.Controls.Add(Me.LabelControl3)
        Me.wpDestination.Controls.Add(Me.lblDestCatalog)
        Me.wpDestination.Controls.Add(Me.txtDestCatalog)
        Me.wpDestination.Controls.Add(Me.btnViewDestConnectString)
        Me.wpDestination.Controls.Add(Me.txtDestOtherParams)
        Me.wpDestination.Controls.Add(Me.LabelControl6)
        Me.wpDestination.Controls.Add(Me.txtDestPassword)
        Me.wpDestination.Controls.Add(Me.txtDestUserName)
        Me.wpDestination.Controls.Add(Me.LabelControl7)
        Me.wpDestination.Controls.Add(Me.LabelControl8)
        Me.wpDestination.Controls.Add(Me.txtDestServer)
        Me.wpDestination.Controls.Add(Me.lblDestServer)
        Me.wpDestination.Controls.Add(Me.lblDestDriver)
        Me.wpDestination.Controls.Add(Me.LabelControl11)
        Me.wpDestination.Controls.Add(Me.Label2)
        Me.wpDestination.Name = "wpDestination"
        Me.wpDestination.Size = New System.Drawing.Size(479, 386)
        Me.wpDestination.Text = "Destination"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(420, 284)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem4.Text = "Enter a valid date format"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem4.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = resources.GetString("ToolTipItem4.Text")
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.ToolTipController1.SetSuperTip(Me.Label4, SuperToolTip4)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "?"
        '
        'cboDestMappingType
        '
        Me.cboDestMappingType.Location = New System.Drawing.Point(99, 78)
        Me.cboDestMappingType.Name = "cboDestMappingType"
        Me.cboDestMappingType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDestMappingType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDestMappingType.Size = New System.Drawing.Size(317, 20)
        Me.cboDestMappingType.TabIndex = 100
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(23, 82)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(71, 13)
        Me.LabelControl10.TabIndex = 101
        Me.LabelControl10.Text = "Mapping Type:"
        '
        'btnDestFavorites
        '
        Me.btnDestFavorites.Image = CType(resources.GetObject("btnDestFavorites.Image"), System.Drawing.Image)
        Me.btnDestFavorites.Location = New System.Drawing.Point(434, 10)
        Me.btnDestFavorites.Name = "btnDestFavorites"
        Me.btnDestFavorites.Size = New System.Drawing.Size(35, 35)
        ToolTipTitleItem5.Text = "Favorite Connections"
        ToolTipItem5.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem5.Appearance.Options.UseImage = True
        ToolTipItem5.Image = CType(resources.GetObject("ToolTipItem5.Image"), System.Drawing.Image)
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Click here to select or add database connections that you use on a regular basis" & _
            ""
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.btnDestFavorites.SuperTip = SuperToolTip5
        Me.btnDestFavorites.TabIndex = 99
        '
        'btnDestGetFile
        '
        Me.btnDestGetFile.Location = New System.Drawing.Point(420, 163)
        Me.btnDestGetFile.Name = "btnDestGetFile"
        Me.btnDestGetFile.Size = New System.Drawing.Size(25, 23)
        Me.btnDestGetFile.TabIndex = 98
        Me.btnDestGetFile.Text = " ... "
        '
        'cboDestDateFormat
        '
        Me.cboDestDateFormat.EditValue = "MM/dd/yyyy"
        Me.cboDestDateFormat.Location = New System.Drawing.Point(99, 281)
        Me.cboDestDateFormat.Name = "cboDestDateFormat"
        Me.cboDestDateFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDestDateFormat.Properties.Items.AddRange(New Object() {"MM/dd/yyyy", "dd-MMM-yyyy", "yyyy-MM-dd"})
        Me.cboDestDateFormat.Size = New System.Drawing.Size(317, 20)
        Me.cboDestDateFormat.TabIndex = 6
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(23, 284)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl5.TabIndex = 97
        Me.LabelControl5.Text = "Date Format: "
        '
        'btnTestDestConnection
        '
        Me.btnTestDestConnection.AutoSize = True
        Me.btnTestDestConnection.BackColor = System.Drawing.Color.Transparent
        Me.btnTestDestConnection.Location = New System.Drawing.Point(360, 353)
        Me.btnTestDestConnection.Name = "btnTestDestConnection"
        Me.btnTestDestConnection.Size = New System.Drawing.Size(85, 13)
        Me.btnTestDestConnection.TabIndex = 10
        Me.btnTestDestConnection.TabStop = True
        Me.btnTestDestConnection.Text = "Test Connection"
        '
        'btnGetDestCatalogs
        '
        Me.btnGetDestCatalogs.Location = New System.Drawing.Point(420, 305)
        Me.btnGetDestCatalogs.Name = "btnGetDestCatalogs"
        Me.btnGetDestCatalogs.Size = New System.Drawing.Size(25, 23)
        Me.btnGetDestCatalogs.TabIndex = 8
        Me.btnGetDestCatalogs.Text = " ... "
        '
        'cboDestDrivers
        '
        Me.cboDestDrivers.Location = New System.Drawing.Point(99, 102)
        Me.cboDestDrivers.Name = "cboDestDrivers"
        Me.cboDestDrivers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDestDrivers.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDestDrivers.Size = New System.Drawing.Size(317, 20)
        Me.cboDestDrivers.TabIndex = 1
        '
        'cboDestDatabaseType
        '
        Me.cboDestDatabaseType.Location = New System.Drawing.Point(99, 54)
        Me.cboDestDatabaseType.Name = "cboDestDatabaseType"
        Me.cboDestDatabaseType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDestDatabaseType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDestDatabaseType.Size = New System.Drawing.Size(317, 20)
        Me.cboDestDatabaseType.TabIndex = 0
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(23, 54)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl3.TabIndex = 92
        Me.LabelControl3.Text = "Database:"
        '
        'lblDestCatalog
        '
        Me.lblDestCatalog.Location = New System.Drawing.Point(23, 309)
        Me.lblDestCatalog.Name = "lblDestCatalog"
        Me.lblDestCatalog.Size = New System.Drawing.Size(41, 13)
        Me.lblDestCatalog.TabIndex = 91
        Me.lblDestCatalog.Text = "Catalog:"
        '
        'txtDestCatalog
        '
        Me.txtDestCatalog.Location = New System.Drawing.Point(99, 306)
        Me.txtDestCatalog.Name = "txtDestCatalog"
        Me.txtDestCatalog.Size = New System.Drawing.Size(317, 20)
        Me.txtDestCatalog.TabIndex = 7
        '
        'btnViewDestConnectString
        '
        Me.btnViewDestConnectString.AutoSize = True
        Me.btnViewDestConnectString.BackColor = System.Drawing.Color.Transparent
        Me.btnViewDestConnectString.Location = New System.Drawing.Point(20, 353)
        Me.btnViewDestConnectString.Name = "btnViewDestConnectString"
        Me.btnViewDestConnectString.Size = New System.Drawing.Size(103, 13)
        Me.btnViewDestConnectString.TabIndex = 9
        Me.btnViewDestConnectString.TabStop = True
        Me.btnViewDestConnectString.Text = "View Connect String"
        '
        'txtDestOtherParams
        '
        Me.txtDestOtherParams.Location = New System.Drawing.Point(99, 255)
        Me.txtDestOtherParams.Name = "txtDestOtherParams"
        Me.txtDestOtherParams.Size = New System.Drawing.Size(317, 20)
        Me.txtDestOtherParams.TabIndex = 5
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(23, 256)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl6.TabIndex = 84
        Me.LabelControl6.Text = "Other Params:"
        '
        'txtDestPassword
        '
        Me.txtDestPassword.Location = New System.Drawing.Point(99, 225)
        Me.txtDestPassword.Name = "txtDestPassword"
        Me.txtDestPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDestPassword.Size = New System.Drawing.Size(317, 20)
        Me.txtDestPassword.TabIndex = 4
        '
        'txtDestUserName
        '
        Me.txtDestUserName.Location = New System.Drawing.Point(99, 197)
        Me.txtDestUserName.Name = "txtDestUserName"
        Me.txtDestUserName.Size = New System.Drawing.Size(317, 20)
        Me.txtDestUserName.TabIndex = 3
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(23, 225)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl7.TabIndex = 83
        Me.LabelControl7.Text = "Password:"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(23, 197)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl8.TabIndex = 82
        Me.LabelControl8.Text = "User name:"
        '
        'txtDestServer
        '
        Me.txtDestServer.Location = New System.Drawing.Point(99, 166)
        Me.txtDestServer.Name = "txtDestServer"
        Me.txtDestServer.Size = New System.Drawing.Size(317, 20)
        Me.txtDestServer.TabIndex = 2
        '
        'lblDestServer
        '
        Me.lblDestServer.Location = New System.Drawing.Point(23, 166)
        Me.lblDestServer.Name = "lblDestServer"
        Me.lblDestServer.Size = New System.Drawing.Size(36, 13)
        Me.lblDestServer.TabIndex = 81
        Me.lblDestServer.Text = "Server:"
        '
        'lblDestDriver
        '
        Me.lblDestDriver.Location = New System.Drawing.Point(23, 106)
        Me.lblDestDriver.Name = "lblDestDriver"
        Me.lblDestDriver.Size = New System.Drawing.Size(33, 13)
        Me.lblDestDriver.TabIndex = 80
        Me.lblDestDriver.Text = "Driver:"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Location = New System.Drawing.Point(23, 136)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl11.TabIndex = 79
        Me.LabelControl11.Text = "Connection Information"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.Label2.Location = New System.Drawing.Point(10, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 19)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Destination Database"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 617)
        Me.Controls.Add(Me.Wizard)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Table Copy Wizard"
        Me.TopPanel.ResumeLayout(False)
        CType(Me.Wizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard.ResumeLayout(False)
        Me.wpSource.ResumeLayout(False)
        Me.wpSource.PerformLayout()
        CType(Me.txtSourceFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSourceMappingType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSourceDateFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSourceDrivers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSourceDatabaseType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceCatalog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceOtherParams.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourcePassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpSelectTables.ResumeLayout(False)
        Me.wpSelectTables.PerformLayout()
        CType(Me.lstTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpCopyProcess.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.wpDestination.ResumeLayout(False)
        Me.wpDestination.PerformLayout()
        CType(Me.cboDestMappingType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDestDateFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDestDrivers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDestDatabaseType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestCatalog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestOtherParams.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents Wizard As DevExpress.XtraWizard.WizardControl
    Friend WithEvents wpSource As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents wpSelectTables As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wpCopyProcess As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSourceDrivers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboSourceDatabaseType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSourceCatalog As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSourceCatalog As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnViewSourceConnectString As System.Windows.Forms.LinkLabel
    Friend WithEvents txtSourceOtherParams As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOtherParams As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSourcePassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSourceUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSourceServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblSourceServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSourceDriver As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnGetSourceCatalogs As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents wpDestination As DevExpress.XtraWizard.WizardPage
    Friend WithEvents btnGetDestCatalogs As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboDestDrivers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboDestDatabaseType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDestCatalog As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDestCatalog As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnViewDestConnectString As System.Windows.Forms.LinkLabel
    Friend WithEvents txtDestOtherParams As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDestPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDestUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDestServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDestServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDestDriver As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstTables As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnTestSourceConnection As System.Windows.Forms.LinkLabel
    Friend WithEvents btnTestDestConnection As System.Windows.Forms.LinkLabel
    Friend WithEvents cboDestDateFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSourceGetFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDestGetFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMappings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnStop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnSourceFavorites As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDestFavorites As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboSourceDateFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboSourceMappingType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboDestMappingType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnViewLog As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOptions As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblBitness As System.Windows.Forms.Label
    Friend WithEvents txtSourceFilter As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl

End Class
