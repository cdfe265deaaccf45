<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PerformanceBookQuadrantWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PerformanceBookQuadrantWizard))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.Header1 = New VIS.Gui.Wizard.Header
        Me.Wizard1 = New VIS.Gui.Wizard.Wizard
        Me.wpSelectWorldorQuery = New VIS.Gui.Wizard.WizardPage
        Me.pnlSelectQuery = New DevExpress.XtraEditors.PanelControl
        Me.lblQuerySelectedFirstPage = New DevExpress.XtraEditors.LabelControl
        Me.lblSelectQuery = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnSelectQueryFirstPage = New DevExpress.XtraEditors.SimpleButton
        Me.pnlSelectWorld = New DevExpress.XtraEditors.PanelControl
        Me.lblWorldInfo = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSelectWorld = New DevExpress.XtraEditors.SimpleButton
        Me.rdoNewOrExistingQuery = New DevExpress.XtraEditors.RadioGroup
        Me.Label4 = New System.Windows.Forms.Label
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.wpBuildQuery = New VIS.Gui.Wizard.WizardPage
        Me.wpSaveQuery = New VIS.Gui.Wizard.WizardPage
        Me.llViewLog = New System.Windows.Forms.LinkLabel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblDataObjectRows = New System.Windows.Forms.Label
        Me.pnlDataRowsHeader = New System.Windows.Forms.Panel
        Me.cboDropDownList = New System.Windows.Forms.ComboBox
        Me.pnlSaveQuery = New DevExpress.XtraEditors.PanelControl
        Me.lblSaveQueryTo = New DevExpress.XtraEditors.LabelControl
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnSaveQuery = New DevExpress.XtraEditors.SimpleButton
        Me.lblQueryBuildStatus = New System.Windows.Forms.Label
        Me.btnRunQueryAndGenerate = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblDropDownList = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.wpChartConfig = New VIS.Gui.Wizard.WizardPage
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.QuadrantObject = New QueryDesigner.QuadrantObject
        Me.lblLine = New System.Windows.Forms.Label
        Me.lblBar = New System.Windows.Forms.Label
        Me.txtYAxisOverlay = New System.Windows.Forms.TextBox
        Me.txtGroupBy = New System.Windows.Forms.TextBox
        Me.txtYAxis = New System.Windows.Forms.TextBox
        Me.txtXAxis = New System.Windows.Forms.TextBox
        Me.pnlChartPageLeft = New System.Windows.Forms.Panel
        Me.lstChartTypes = New DevExpress.XtraEditors.ImageListBoxControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.lblGroupBy = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.wpFinish = New VIS.Gui.Wizard.WizardPage
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.wpObjectAttributes = New VIS.Gui.Wizard.WizardPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.rdoDefaultViewType = New DevExpress.XtraEditors.RadioGroup
        Me.Label14 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Wizard1.SuspendLayout()
        Me.wpSelectWorldorQuery.SuspendLayout()
        CType(Me.pnlSelectQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelectQuery.SuspendLayout()
        CType(Me.pnlSelectWorld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelectWorld.SuspendLayout()
        CType(Me.rdoNewOrExistingQuery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSaveQuery.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.pnlSaveQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSaveQuery.SuspendLayout()
        Me.wpChartConfig.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlChartPageLeft.SuspendLayout()
        CType(Me.lstChartTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpFinish.SuspendLayout()
        Me.wpObjectAttributes.SuspendLayout()
        CType(Me.rdoDefaultViewType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "This wizard will assist you in designing a new Information Object"
        Me.Header1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        Me.Header1.Location = New System.Drawing.Point(0, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(681, 61)
        Me.Header1.TabIndex = 1
        Me.Header1.Title = "Information Object Wizard"
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.wpSaveQuery)
        Me.Wizard1.Controls.Add(Me.wpBuildQuery)
        Me.Wizard1.Controls.Add(Me.wpSelectWorldorQuery)
        Me.Wizard1.Controls.Add(Me.wpFinish)
        Me.Wizard1.Controls.Add(Me.wpObjectAttributes)
        Me.Wizard1.Controls.Add(Me.wpChartConfig)
        Me.Wizard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.Location = New System.Drawing.Point(0, 61)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New VIS.Gui.Wizard.WizardPage() {Me.wpSelectWorldorQuery, Me.wpBuildQuery, Me.wpSaveQuery, Me.wpChartConfig, Me.wpObjectAttributes, Me.wpFinish})
        Me.Wizard1.Size = New System.Drawing.Size(681, 541)
        Me.Wizard1.TabIndex = 2
        '
        'wpSelectWorldorQuery
        '
        Me.wpSelectWorldorQuery.Controls.Add(Me.pnlSelectQuery)
        Me.wpSelectWorldorQuery.Controls.Add(Me.pnlSelectWorld)
        Me.wpSelectWorldorQuery.Controls.Add(Me.rdoNewOrExistingQuery)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Label4)
        Me.wpSelectWorldorQuery.Controls.Add(Me.LabelControl2)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Label3)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Label2)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Panel1)
        Me.wpSelectWorldorQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpSelectWorldorQuery.IsFinishPage = False
        Me.wpSelectWorldorQuery.Location = New System.Drawing.Point(0, 0)
        Me.wpSelectWorldorQuery.Name = "wpSelectWorldorQuery"
        Me.wpSelectWorldorQuery.Size = New System.Drawing.Size(681, 493)
        Me.wpSelectWorldorQuery.TabIndex = 1
        '
        'pnlSelectQuery
        '
        Me.pnlSelectQuery.Controls.Add(Me.lblQuerySelectedFirstPage)
        Me.pnlSelectQuery.Controls.Add(Me.lblSelectQuery)
        Me.pnlSelectQuery.Controls.Add(Me.Label10)
        Me.pnlSelectQuery.Controls.Add(Me.btnSelectQueryFirstPage)
        Me.pnlSelectQuery.Location = New System.Drawing.Point(157, 245)
        Me.pnlSelectQuery.Name = "pnlSelectQuery"
        Me.pnlSelectQuery.Size = New System.Drawing.Size(499, 90)
        Me.pnlSelectQuery.TabIndex = 24
        Me.pnlSelectQuery.Visible = False
        '
        'lblQuerySelectedFirstPage
        '
        Me.lblQuerySelectedFirstPage.Appearance.BackColor = System.Drawing.Color.White
        Me.lblQuerySelectedFirstPage.Appearance.Image = CType(resources.GetObject("lblQuerySelectedFirstPage.Appearance.Image"), System.Drawing.Image)
        Me.lblQuerySelectedFirstPage.Appearance.Options.UseBackColor = True
        Me.lblQuerySelectedFirstPage.Appearance.Options.UseImage = True
        Me.lblQuerySelectedFirstPage.AutoEllipsis = True
        Me.lblQuerySelectedFirstPage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblQuerySelectedFirstPage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblQuerySelectedFirstPage.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblQuerySelectedFirstPage.Location = New System.Drawing.Point(65, 41)
        Me.lblQuerySelectedFirstPage.Name = "lblQuerySelectedFirstPage"
        Me.lblQuerySelectedFirstPage.Size = New System.Drawing.Size(340, 20)
        Me.lblQuerySelectedFirstPage.TabIndex = 15
        Me.lblQuerySelectedFirstPage.Text = " <Select Query>"
        '
        'lblSelectQuery
        '
        Me.lblSelectQuery.AutoSize = True
        Me.lblSelectQuery.Location = New System.Drawing.Point(20, 16)
        Me.lblSelectQuery.Name = "lblSelectQuery"
        Me.lblSelectQuery.Size = New System.Drawing.Size(284, 13)
        Me.lblSelectQuery.TabIndex = 1
        Me.lblSelectQuery.Text = "Select the Query that will be used to populate this object:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Query:"
        '
        'btnSelectQueryFirstPage
        '
        Me.btnSelectQueryFirstPage.Location = New System.Drawing.Point(411, 41)
        Me.btnSelectQueryFirstPage.Name = "btnSelectQueryFirstPage"
        Me.btnSelectQueryFirstPage.Size = New System.Drawing.Size(24, 22)
        Me.btnSelectQueryFirstPage.TabIndex = 3
        Me.btnSelectQueryFirstPage.Text = "..."
        '
        'pnlSelectWorld
        '
        Me.pnlSelectWorld.Controls.Add(Me.lblWorldInfo)
        Me.pnlSelectWorld.Controls.Add(Me.Label1)
        Me.pnlSelectWorld.Controls.Add(Me.Label5)
        Me.pnlSelectWorld.Controls.Add(Me.btnSelectWorld)
        Me.pnlSelectWorld.Location = New System.Drawing.Point(157, 176)
        Me.pnlSelectWorld.Name = "pnlSelectWorld"
        Me.pnlSelectWorld.Size = New System.Drawing.Size(499, 73)
        Me.pnlSelectWorld.TabIndex = 23
        '
        'lblWorldInfo
        '
        Me.lblWorldInfo.Appearance.BackColor = System.Drawing.Color.White
        Me.lblWorldInfo.Appearance.Image = CType(resources.GetObject("lblWorldInfo.Appearance.Image"), System.Drawing.Image)
        Me.lblWorldInfo.Appearance.Options.UseBackColor = True
        Me.lblWorldInfo.Appearance.Options.UseImage = True
        Me.lblWorldInfo.AutoEllipsis = True
        Me.lblWorldInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblWorldInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblWorldInfo.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblWorldInfo.Location = New System.Drawing.Point(65, 41)
        Me.lblWorldInfo.Name = "lblWorldInfo"
        Me.lblWorldInfo.Size = New System.Drawing.Size(340, 20)
        Me.lblWorldInfo.TabIndex = 15
        Me.lblWorldInfo.Text = " <Select World>"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(397, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select the World that will be used to query the data that will populate this obje" & _
            "ct:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "World:"
        '
        'btnSelectWorld
        '
        Me.btnSelectWorld.Location = New System.Drawing.Point(411, 41)
        Me.btnSelectWorld.Name = "btnSelectWorld"
        Me.btnSelectWorld.Size = New System.Drawing.Size(24, 22)
        Me.btnSelectWorld.TabIndex = 2
        Me.btnSelectWorld.Text = "..."
        '
        'rdoNewOrExistingQuery
        '
        Me.rdoNewOrExistingQuery.EditValue = "NEW"
        Me.rdoNewOrExistingQuery.Location = New System.Drawing.Point(179, 100)
        Me.rdoNewOrExistingQuery.Name = "rdoNewOrExistingQuery"
        Me.rdoNewOrExistingQuery.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("NEW", "Build a new query"), New DevExpress.XtraEditors.Controls.RadioGroupItem("COPYQUERY", "Copy from an existing query"), New DevExpress.XtraEditors.Controls.RadioGroupItem("EXISTING", "Use existing query")})
        Me.rdoNewOrExistingQuery.Size = New System.Drawing.Size(383, 70)
        Me.rdoNewOrExistingQuery.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(177, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(305, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Would you like to build a new query, or use an existing query?"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.Location = New System.Drawing.Point(179, 38)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(446, 21)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "This wizard will walk you through the steps of creating your information object."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(176, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(249, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Welcome to the Information Object Wizard"
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(616, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem1.Text = "Wizard Help"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "BlueSky Administrator Help"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(151, 493)
        Me.Panel1.TabIndex = 0
        '
        'wpBuildQuery
        '
        Me.wpBuildQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpBuildQuery.IsFinishPage = False
        Me.wpBuildQuery.Location = New System.Drawing.Point(0, 0)
        Me.wpBuildQuery.Name = "wpBuildQuery"
        Me.wpBuildQuery.Size = New System.Drawing.Size(681, 493)
        Me.wpBuildQuery.TabIndex = 3
        '
        'wpSaveQuery
        '
        Me.wpSaveQuery.Controls.Add(Me.llViewLog)
        Me.wpSaveQuery.Controls.Add(Me.Panel6)
        Me.wpSaveQuery.Controls.Add(Me.cboDropDownList)
        Me.wpSaveQuery.Controls.Add(Me.pnlSaveQuery)
        Me.wpSaveQuery.Controls.Add(Me.lblQueryBuildStatus)
        Me.wpSaveQuery.Controls.Add(Me.btnRunQueryAndGenerate)
        Me.wpSaveQuery.Controls.Add(Me.LabelControl1)
        Me.wpSaveQuery.Controls.Add(Me.Label8)
        Me.wpSaveQuery.Controls.Add(Me.Panel3)
        Me.wpSaveQuery.Controls.Add(Me.lblDropDownList)
        Me.wpSaveQuery.Controls.Add(Me.Panel7)
        Me.wpSaveQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpSaveQuery.IsFinishPage = False
        Me.wpSaveQuery.Location = New System.Drawing.Point(0, 0)
        Me.wpSaveQuery.Name = "wpSaveQuery"
        Me.wpSaveQuery.Size = New System.Drawing.Size(681, 493)
        Me.wpSaveQuery.TabIndex = 4
        '
        'llViewLog
        '
        Me.llViewLog.AutoSize = True
        Me.llViewLog.Location = New System.Drawing.Point(180, 458)
        Me.llViewLog.Name = "llViewLog"
        Me.llViewLog.Size = New System.Drawing.Size(94, 13)
        Me.llViewLog.TabIndex = 39
        Me.llViewLog.TabStop = True
        Me.llViewLog.Text = "View Last Run Log"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label15)
        Me.Panel6.Controls.Add(Me.lblDataObjectRows)
        Me.Panel6.Controls.Add(Me.pnlDataRowsHeader)
        Me.Panel6.Location = New System.Drawing.Point(471, 185)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(167, 116)
        Me.Panel6.TabIndex = 37
        '
        'Label15
        '
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.Location = New System.Drawing.Point(7, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 60)
        Me.Label15.TabIndex = 2
        '
        'lblDataObjectRows
        '
        Me.lblDataObjectRows.AutoSize = True
        Me.lblDataObjectRows.Location = New System.Drawing.Point(4, 26)
        Me.lblDataObjectRows.Name = "lblDataObjectRows"
        Me.lblDataObjectRows.Size = New System.Drawing.Size(98, 13)
        Me.lblDataObjectRows.TabIndex = 1
        Me.lblDataObjectRows.Text = "Current # of rows:"
        '
        'pnlDataRowsHeader
        '
        Me.pnlDataRowsHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataRowsHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlDataRowsHeader.Name = "pnlDataRowsHeader"
        Me.pnlDataRowsHeader.Size = New System.Drawing.Size(165, 17)
        Me.pnlDataRowsHeader.TabIndex = 0
        '
        'cboDropDownList
        '
        Me.cboDropDownList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDropDownList.FormattingEnabled = True
        Me.cboDropDownList.Location = New System.Drawing.Point(180, 304)
        Me.cboDropDownList.Name = "cboDropDownList"
        Me.cboDropDownList.Size = New System.Drawing.Size(259, 21)
        Me.cboDropDownList.Sorted = True
        Me.cboDropDownList.TabIndex = 36
        '
        'pnlSaveQuery
        '
        Me.pnlSaveQuery.Controls.Add(Me.lblSaveQueryTo)
        Me.pnlSaveQuery.Controls.Add(Me.Label9)
        Me.pnlSaveQuery.Controls.Add(Me.btnSaveQuery)
        Me.pnlSaveQuery.Location = New System.Drawing.Point(180, 91)
        Me.pnlSaveQuery.Name = "pnlSaveQuery"
        Me.pnlSaveQuery.Size = New System.Drawing.Size(458, 81)
        Me.pnlSaveQuery.TabIndex = 22
        '
        'lblSaveQueryTo
        '
        Me.lblSaveQueryTo.Appearance.BackColor = System.Drawing.Color.White
        Me.lblSaveQueryTo.Appearance.Image = CType(resources.GetObject("lblSaveQueryTo.Appearance.Image"), System.Drawing.Image)
        Me.lblSaveQueryTo.Appearance.Options.UseBackColor = True
        Me.lblSaveQueryTo.Appearance.Options.UseImage = True
        Me.lblSaveQueryTo.AutoEllipsis = True
        Me.lblSaveQueryTo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSaveQueryTo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblSaveQueryTo.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblSaveQueryTo.Location = New System.Drawing.Point(16, 44)
        Me.lblSaveQueryTo.Name = "lblSaveQueryTo"
        Me.lblSaveQueryTo.Size = New System.Drawing.Size(340, 20)
        Me.lblSaveQueryTo.TabIndex = 17
        Me.lblSaveQueryTo.Text = " <Query Path and File name>"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Save Query to:"
        '
        'btnSaveQuery
        '
        Me.btnSaveQuery.Location = New System.Drawing.Point(362, 44)
        Me.btnSaveQuery.Name = "btnSaveQuery"
        Me.btnSaveQuery.Size = New System.Drawing.Size(24, 22)
        Me.btnSaveQuery.TabIndex = 18
        Me.btnSaveQuery.Text = "..."
        '
        'lblQueryBuildStatus
        '
        Me.lblQueryBuildStatus.AutoSize = True
        Me.lblQueryBuildStatus.Location = New System.Drawing.Point(177, 247)
        Me.lblQueryBuildStatus.Name = "lblQueryBuildStatus"
        Me.lblQueryBuildStatus.Size = New System.Drawing.Size(55, 13)
        Me.lblQueryBuildStatus.TabIndex = 21
        Me.lblQueryBuildStatus.Text = "Building..."
        Me.lblQueryBuildStatus.Visible = False
        '
        'btnRunQueryAndGenerate
        '
        Me.btnRunQueryAndGenerate.Location = New System.Drawing.Point(180, 185)
        Me.btnRunQueryAndGenerate.Name = "btnRunQueryAndGenerate"
        Me.btnRunQueryAndGenerate.Size = New System.Drawing.Size(259, 32)
        Me.btnRunQueryAndGenerate.TabIndex = 20
        Me.btnRunQueryAndGenerate.Text = "Run the Query and generate the output file"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.Location = New System.Drawing.Point(180, 36)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(458, 49)
        Me.LabelControl1.TabIndex = 19
        Me.LabelControl1.Text = resources.GetString("LabelControl1.Text")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(177, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(238, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Save the query and generate the output."
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(151, 493)
        Me.Panel3.TabIndex = 11
        '
        'lblDropDownList
        '
        Me.lblDropDownList.AutoSize = True
        Me.lblDropDownList.Location = New System.Drawing.Point(178, 288)
        Me.lblDropDownList.Name = "lblDropDownList"
        Me.lblDropDownList.Size = New System.Drawing.Size(207, 13)
        Me.lblDropDownList.TabIndex = 35
        Me.lblDropDownList.Text = "Filter List:  Please select the default value"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel7.Location = New System.Drawing.Point(477, 190)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(167, 116)
        Me.Panel7.TabIndex = 38
        '
        'wpChartConfig
        '
        Me.wpChartConfig.Controls.Add(Me.txtTitle)
        Me.wpChartConfig.Controls.Add(Me.Label12)
        Me.wpChartConfig.Controls.Add(Me.Panel4)
        Me.wpChartConfig.Controls.Add(Me.lblLine)
        Me.wpChartConfig.Controls.Add(Me.lblBar)
        Me.wpChartConfig.Controls.Add(Me.txtYAxisOverlay)
        Me.wpChartConfig.Controls.Add(Me.txtGroupBy)
        Me.wpChartConfig.Controls.Add(Me.txtYAxis)
        Me.wpChartConfig.Controls.Add(Me.txtXAxis)
        Me.wpChartConfig.Controls.Add(Me.pnlChartPageLeft)
        Me.wpChartConfig.Controls.Add(Me.lblGroupBy)
        Me.wpChartConfig.Controls.Add(Me.Label11)
        Me.wpChartConfig.Controls.Add(Me.Label7)
        Me.wpChartConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpChartConfig.IsFinishPage = False
        Me.wpChartConfig.Location = New System.Drawing.Point(0, 0)
        Me.wpChartConfig.Name = "wpChartConfig"
        Me.wpChartConfig.Size = New System.Drawing.Size(681, 493)
        Me.wpChartConfig.TabIndex = 5
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(229, 104)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(418, 21)
        Me.txtTitle.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(226, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(156, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "What is the Title of this object?"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.QuadrantObject)
        Me.Panel4.Location = New System.Drawing.Point(229, 134)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(423, 338)
        Me.Panel4.TabIndex = 13
        '
        'QuadrantObject
        '
        Me.QuadrantObject.AppSeparator = ""
        Me.QuadrantObject.BlueSkyHome = Nothing
        Me.QuadrantObject.ChartType = QueryDesigner.QuadrantObject.ChartTypes.Pie
        Me.QuadrantObject.Consumers = CType(resources.GetObject("QuadrantObject.Consumers"), PBLib.ELDENIA.PerformanceBooks.Reports.consumers)
        Me.QuadrantObject.CurrentBookFilterProfile = -1
        Me.QuadrantObject.CurrentReportName = Nothing
        Me.QuadrantObject.CurrentUserId = 0
        Me.QuadrantObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuadrantObject.DropDownListDataPhysical = ""
        Me.QuadrantObject.DropDownListDataURL = ""
        Me.QuadrantObject.DropDownListDataXSD = ""
        Me.QuadrantObject.DropDownListDefaultValue = ""
        Me.QuadrantObject.DropDownListFieldName = ""
        Me.QuadrantObject.DropDownListQueryId = 0
        Me.QuadrantObject.GroupBy = ""
        Me.QuadrantObject.LastLoadLog = ""
        Me.QuadrantObject.Location = New System.Drawing.Point(0, 0)
        Me.QuadrantObject.Name = "QuadrantObject"
        Me.QuadrantObject.ObjectData = Nothing
        Me.QuadrantObject.OrigObjectDataXML = Nothing
        Me.QuadrantObject.OrigObjectDataXSD = Nothing
        Me.QuadrantObject.PageLevelFilterField = ""
        Me.QuadrantObject.PageLevelFilterValue = ""
        Me.QuadrantObject.PageQuadrant = QueryDesigner.QuadrantObject.PageQuadrants.TopLeft
        Me.QuadrantObject.PerformanceBookDataPhysical = ""
        Me.QuadrantObject.PerformanceBookDataXSD = ""
        Me.QuadrantObject.PerformanceBookHome = Nothing
        Me.QuadrantObject.Producers = CType(resources.GetObject("QuadrantObject.Producers"), PBLib.ELDENIA.PerformanceBooks.Reports.producers)
        Me.QuadrantObject.Quadrant = CType(resources.GetObject("QuadrantObject.Quadrant"), PBLib.ELDENIA.PerformanceBooks.Reports.quadrant)
        Me.QuadrantObject.Size = New System.Drawing.Size(423, 338)
        Me.QuadrantObject.TabIndex = 8
        Me.QuadrantObject.View = QueryDesigner.QuadrantObject.ViewTypes.Chart
        Me.QuadrantObject.WebServerBase = ""
        Me.QuadrantObject.WebServiceURL = ""
        Me.QuadrantObject.XAxis = ""
        Me.QuadrantObject.YAxis = ""
        Me.QuadrantObject.YAxisOverlay = ""
        '
        'lblLine
        '
        Me.lblLine.AutoSize = True
        Me.lblLine.Location = New System.Drawing.Point(514, 58)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(34, 13)
        Me.lblLine.TabIndex = 11
        Me.lblLine.Text = "(Line)"
        Me.lblLine.Visible = False
        '
        'lblBar
        '
        Me.lblBar.AutoSize = True
        Me.lblBar.Location = New System.Drawing.Point(514, 29)
        Me.lblBar.Name = "lblBar"
        Me.lblBar.Size = New System.Drawing.Size(31, 13)
        Me.lblBar.TabIndex = 10
        Me.lblBar.Text = "(Bar)"
        Me.lblBar.Visible = False
        '
        'txtYAxisOverlay
        '
        Me.txtYAxisOverlay.AllowDrop = True
        Me.txtYAxisOverlay.Location = New System.Drawing.Point(371, 50)
        Me.txtYAxisOverlay.Name = "txtYAxisOverlay"
        Me.txtYAxisOverlay.Size = New System.Drawing.Size(137, 21)
        Me.txtYAxisOverlay.TabIndex = 5
        '
        'txtGroupBy
        '
        Me.txtGroupBy.AllowDrop = True
        Me.txtGroupBy.Location = New System.Drawing.Point(514, 23)
        Me.txtGroupBy.Name = "txtGroupBy"
        Me.txtGroupBy.Size = New System.Drawing.Size(137, 21)
        Me.txtGroupBy.TabIndex = 6
        '
        'txtYAxis
        '
        Me.txtYAxis.AllowDrop = True
        Me.txtYAxis.Location = New System.Drawing.Point(371, 23)
        Me.txtYAxis.Name = "txtYAxis"
        Me.txtYAxis.Size = New System.Drawing.Size(137, 21)
        Me.txtYAxis.TabIndex = 4
        '
        'txtXAxis
        '
        Me.txtXAxis.AllowDrop = True
        Me.txtXAxis.Location = New System.Drawing.Point(229, 23)
        Me.txtXAxis.Name = "txtXAxis"
        Me.txtXAxis.Size = New System.Drawing.Size(137, 21)
        Me.txtXAxis.TabIndex = 3
        '
        'pnlChartPageLeft
        '
        Me.pnlChartPageLeft.Controls.Add(Me.lstChartTypes)
        Me.pnlChartPageLeft.Controls.Add(Me.Splitter1)
        Me.pnlChartPageLeft.Controls.Add(Me.lstFields)
        Me.pnlChartPageLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlChartPageLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlChartPageLeft.Name = "pnlChartPageLeft"
        Me.pnlChartPageLeft.Size = New System.Drawing.Size(210, 493)
        Me.pnlChartPageLeft.TabIndex = 2
        '
        'lstChartTypes
        '
        Me.lstChartTypes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstChartTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstChartTypes.ImageList = Me.ImageCollection1
        Me.lstChartTypes.ItemHeight = 150
        Me.lstChartTypes.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageListBoxItem() {New DevExpress.XtraEditors.Controls.ImageListBoxItem("PIE", 0), New DevExpress.XtraEditors.Controls.ImageListBoxItem("BAR", 1), New DevExpress.XtraEditors.Controls.ImageListBoxItem("LINE", 2), New DevExpress.XtraEditors.Controls.ImageListBoxItem("LINEBAR", 3)})
        Me.lstChartTypes.Location = New System.Drawing.Point(0, 139)
        Me.lstChartTypes.Name = "lstChartTypes"
        Me.lstChartTypes.Size = New System.Drawing.Size(210, 354)
        Me.lstChartTypes.TabIndex = 1
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(185, 150)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 134)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(210, 5)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'lstFields
        '
        Me.lstFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstFields.FormattingEnabled = True
        Me.lstFields.Location = New System.Drawing.Point(0, 0)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(210, 134)
        Me.lstFields.TabIndex = 2
        '
        'lblGroupBy
        '
        Me.lblGroupBy.AutoSize = True
        Me.lblGroupBy.Location = New System.Drawing.Point(511, 7)
        Me.lblGroupBy.Name = "lblGroupBy"
        Me.lblGroupBy.Size = New System.Drawing.Size(51, 13)
        Me.lblGroupBy.TabIndex = 8
        Me.lblGroupBy.Text = "Group By"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(368, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Y Axis"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(229, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "X Axis"
        '
        'wpFinish
        '
        Me.wpFinish.Controls.Add(Me.LabelControl3)
        Me.wpFinish.Controls.Add(Me.Label6)
        Me.wpFinish.Controls.Add(Me.Panel2)
        Me.wpFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpFinish.IsFinishPage = True
        Me.wpFinish.Location = New System.Drawing.Point(0, 0)
        Me.wpFinish.Name = "wpFinish"
        Me.wpFinish.Size = New System.Drawing.Size(668, 452)
        Me.wpFinish.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl3.Location = New System.Drawing.Point(181, 60)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(458, 26)
        Me.LabelControl3.TabIndex = 20
        Me.LabelControl3.Text = "Click the Finish button to add this Information Object to your page!"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(178, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Finished!"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(151, 452)
        Me.Panel2.TabIndex = 1
        '
        'wpObjectAttributes
        '
        Me.wpObjectAttributes.Controls.Add(Me.Panel5)
        Me.wpObjectAttributes.Controls.Add(Me.rdoDefaultViewType)
        Me.wpObjectAttributes.Controls.Add(Me.Label14)
        Me.wpObjectAttributes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpObjectAttributes.IsFinishPage = False
        Me.wpObjectAttributes.Location = New System.Drawing.Point(0, 0)
        Me.wpObjectAttributes.Name = "wpObjectAttributes"
        Me.wpObjectAttributes.Size = New System.Drawing.Size(668, 452)
        Me.wpObjectAttributes.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(151, 452)
        Me.Panel5.TabIndex = 36
        '
        'rdoDefaultViewType
        '
        Me.rdoDefaultViewType.EditValue = "Chart"
        Me.rdoDefaultViewType.Location = New System.Drawing.Point(170, 97)
        Me.rdoDefaultViewType.Name = "rdoDefaultViewType"
        Me.rdoDefaultViewType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Chart", "Chart"), New DevExpress.XtraEditors.Controls.RadioGroupItem("DataGrid", "Data grid"), New DevExpress.XtraEditors.Controls.RadioGroupItem("LearnMore", "Learn More (text box)")})
        Me.rdoDefaultViewType.Size = New System.Drawing.Size(383, 70)
        Me.rdoDefaultViewType.TabIndex = 35
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(168, 81)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(346, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "When this object is shown, which View type do you want to default to:"
        '
        'PerformanceBookQuadrantWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 602)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PerformanceBookQuadrantWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Information Object Wizard"
        Me.Wizard1.ResumeLayout(False)
        Me.wpSelectWorldorQuery.ResumeLayout(False)
        Me.wpSelectWorldorQuery.PerformLayout()
        CType(Me.pnlSelectQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelectQuery.ResumeLayout(False)
        Me.pnlSelectQuery.PerformLayout()
        CType(Me.pnlSelectWorld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelectWorld.ResumeLayout(False)
        Me.pnlSelectWorld.PerformLayout()
        CType(Me.rdoNewOrExistingQuery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpSaveQuery.ResumeLayout(False)
        Me.wpSaveQuery.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.pnlSaveQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSaveQuery.ResumeLayout(False)
        Me.pnlSaveQuery.PerformLayout()
        Me.wpChartConfig.ResumeLayout(False)
        Me.wpChartConfig.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.pnlChartPageLeft.ResumeLayout(False)
        CType(Me.lstChartTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpFinish.ResumeLayout(False)
        Me.wpFinish.PerformLayout()
        Me.wpObjectAttributes.ResumeLayout(False)
        Me.wpObjectAttributes.PerformLayout()
        CType(Me.rdoDefaultViewType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Header1 As VIS.Gui.Wizard.Header
    Friend WithEvents Wizard1 As VIS.Gui.Wizard.Wizard
    Friend WithEvents wpSelectWorldorQuery As VIS.Gui.Wizard.WizardPage
    Friend WithEvents wpFinish As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSelectWorld As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblWorldInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents wpBuildQuery As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents wpSaveQuery As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnSaveQuery As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSaveQueryTo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRunQueryAndGenerate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblQueryBuildStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoNewOrExistingQuery As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlSelectQuery As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblQuerySelectedFirstPage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelectQuery As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnSelectQueryFirstPage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlSelectWorld As DevExpress.XtraEditors.PanelControl
    Friend WithEvents wpChartConfig As VIS.Gui.Wizard.WizardPage
    Friend WithEvents pnlChartPageLeft As System.Windows.Forms.Panel
    Friend WithEvents lstChartTypes As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents lblGroupBy As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtGroupBy As System.Windows.Forms.TextBox
    Friend WithEvents txtYAxis As System.Windows.Forms.TextBox
    Friend WithEvents txtXAxis As System.Windows.Forms.TextBox
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents pnlSaveQuery As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtYAxisOverlay As System.Windows.Forms.TextBox
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents lblBar As System.Windows.Forms.Label
    Friend WithEvents QuadrantObject As QueryDesigner.QuadrantObject
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents wpObjectAttributes As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rdoDefaultViewType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboDropDownList As System.Windows.Forms.ComboBox
    Friend WithEvents lblDropDownList As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblDataObjectRows As System.Windows.Forms.Label
    Friend WithEvents pnlDataRowsHeader As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents llViewLog As System.Windows.Forms.LinkLabel
End Class
