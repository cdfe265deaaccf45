<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlertWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlertWizard))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.tpConfigure = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblPreviewCategoryName = New DevExpress.XtraEditors.LabelControl
        Me.lblPreviewSeverity = New DevExpress.XtraEditors.LabelControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblPreviewRecordCount = New DevExpress.XtraEditors.LabelControl
        Me.lblPreviewText = New DevExpress.XtraEditors.LabelControl
        Me.btnCategoryNameEllipse = New DevExpress.XtraEditors.SimpleButton
        Me.txtCategoryName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.cboSeverity = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.chkShowOnStartPage = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.chkEmailThisAlert = New DevExpress.XtraEditors.CheckEdit
        Me.txtAlertText = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtAlertName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.chkEnabled = New DevExpress.XtraEditors.CheckEdit
        Me.tpShares = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.btnRemoveAllR = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveOneR = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectAllR = New DevExpress.XtraEditors.SimpleButton
        Me.btnSelectOneR = New DevExpress.XtraEditors.SimpleButton
        Me.slSelected = New System.Windows.Forms.ListBox
        Me.alAvailable = New System.Windows.Forms.ListBox
        Me.rdoUsersRoles = New DevExpress.XtraEditors.RadioGroup
        Me.tpScheduler = New DevExpress.XtraTab.XtraTabPage
        Me.SchedulerInt = New NorteVo.BlueSkyScheduler.SchedulerInterface
        Me.tpRun = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl
        Me.btnRunAlert = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.rdoWhoToRunAlertFor = New DevExpress.XtraEditors.RadioGroup
        Me.tpQuickHelp = New DevExpress.XtraTab.XtraTabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnRefreshSchedule = New DevExpress.XtraEditors.SimpleButton
        Me.btnUnSchedule = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpConfigure.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.txtCategoryName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSeverity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnStartPage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailThisAlert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlertText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlertName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpShares.SuspendLayout()
        CType(Me.rdoUsersRoles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpScheduler.SuspendLayout()
        Me.tpRun.SuspendLayout()
        CType(Me.rdoWhoToRunAlertFor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpQuickHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 56)
        Me.Panel1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(7, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 48)
        Me.Label4.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(479, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Alert"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Help" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label3, SuperToolTip1)
        Me.Label3.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(62, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(234, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Configure this workbook as an Alert workbook. "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(62, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Alert"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Location = New System.Drawing.Point(10, 62)
        Me.XtraTabControl1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpConfigure
        Me.XtraTabControl1.Size = New System.Drawing.Size(505, 397)
        Me.XtraTabControl1.TabIndex = 1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpConfigure, Me.tpShares, Me.tpScheduler, Me.tpRun, Me.tpQuickHelp})
        '
        'tpConfigure
        '
        Me.tpConfigure.Controls.Add(Me.LabelControl8)
        Me.tpConfigure.Controls.Add(Me.GroupControl2)
        Me.tpConfigure.Controls.Add(Me.btnCategoryNameEllipse)
        Me.tpConfigure.Controls.Add(Me.txtCategoryName)
        Me.tpConfigure.Controls.Add(Me.LabelControl7)
        Me.tpConfigure.Controls.Add(Me.cboSeverity)
        Me.tpConfigure.Controls.Add(Me.chkShowOnStartPage)
        Me.tpConfigure.Controls.Add(Me.LabelControl3)
        Me.tpConfigure.Controls.Add(Me.chkEmailThisAlert)
        Me.tpConfigure.Controls.Add(Me.txtAlertText)
        Me.tpConfigure.Controls.Add(Me.LabelControl2)
        Me.tpConfigure.Controls.Add(Me.txtAlertName)
        Me.tpConfigure.Controls.Add(Me.LabelControl1)
        Me.tpConfigure.Controls.Add(Me.chkEnabled)
        Me.tpConfigure.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.tpConfigure.Name = "tpConfigure"
        Me.tpConfigure.Size = New System.Drawing.Size(498, 368)
        Me.tpConfigure.Text = "Configure Alert"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(18, 160)
        Me.LabelControl8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl8.TabIndex = 15
        Me.LabelControl8.Text = "Options: "
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.Panel3)
        Me.GroupControl2.Location = New System.Drawing.Point(18, 241)
        Me.GroupControl2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(460, 86)
        Me.GroupControl2.TabIndex = 14
        Me.GroupControl2.Text = "Preview"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblPreviewCategoryName)
        Me.Panel3.Controls.Add(Me.lblPreviewSeverity)
        Me.Panel3.Controls.Add(Me.lblPreviewRecordCount)
        Me.Panel3.Controls.Add(Me.lblPreviewText)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(2, 22)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(456, 62)
        Me.Panel3.TabIndex = 0
        '
        'lblPreviewCategoryName
        '
        Me.lblPreviewCategoryName.AutoEllipsis = True
        Me.lblPreviewCategoryName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblPreviewCategoryName.Location = New System.Drawing.Point(3, 6)
        Me.lblPreviewCategoryName.Name = "lblPreviewCategoryName"
        Me.lblPreviewCategoryName.Size = New System.Drawing.Size(223, 20)
        Me.lblPreviewCategoryName.TabIndex = 3
        '
        'lblPreviewSeverity
        '
        Me.lblPreviewSeverity.Appearance.ImageIndex = 0
        Me.lblPreviewSeverity.Appearance.ImageList = Me.ImageList1
        Me.lblPreviewSeverity.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblPreviewSeverity.Location = New System.Drawing.Point(304, 32)
        Me.lblPreviewSeverity.Name = "lblPreviewSeverity"
        Me.lblPreviewSeverity.Size = New System.Drawing.Size(72, 20)
        Me.lblPreviewSeverity.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Severity1.gif")
        Me.ImageList1.Images.SetKeyName(1, "Severity2.gif")
        Me.ImageList1.Images.SetKeyName(2, "Severity3.gif")
        Me.ImageList1.Images.SetKeyName(3, "Severity4.gif")
        '
        'lblPreviewRecordCount
        '
        Me.lblPreviewRecordCount.Appearance.Options.UseTextOptions = True
        Me.lblPreviewRecordCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblPreviewRecordCount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblPreviewRecordCount.Location = New System.Drawing.Point(3, 32)
        Me.lblPreviewRecordCount.Name = "lblPreviewRecordCount"
        Me.lblPreviewRecordCount.Size = New System.Drawing.Size(62, 20)
        Me.lblPreviewRecordCount.TabIndex = 0
        Me.lblPreviewRecordCount.Text = "xxx"
        '
        'lblPreviewText
        '
        Me.lblPreviewText.AutoEllipsis = True
        Me.lblPreviewText.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblPreviewText.Location = New System.Drawing.Point(75, 32)
        Me.lblPreviewText.Name = "lblPreviewText"
        Me.lblPreviewText.Size = New System.Drawing.Size(223, 20)
        Me.lblPreviewText.TabIndex = 1
        '
        'btnCategoryNameEllipse
        '
        Me.btnCategoryNameEllipse.Location = New System.Drawing.Point(456, 160)
        Me.btnCategoryNameEllipse.Name = "btnCategoryNameEllipse"
        Me.btnCategoryNameEllipse.Size = New System.Drawing.Size(20, 23)
        Me.btnCategoryNameEllipse.TabIndex = 4
        Me.btnCategoryNameEllipse.Text = " ... "
        Me.btnCategoryNameEllipse.ToolTip = "Select from existing Categories..."
        Me.btnCategoryNameEllipse.Visible = False
        '
        'txtCategoryName
        '
        Me.txtCategoryName.Location = New System.Drawing.Point(83, 123)
        Me.txtCategoryName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCategoryName.Name = "txtCategoryName"
        Me.txtCategoryName.Properties.MaxLength = 30
        Me.txtCategoryName.Size = New System.Drawing.Size(393, 20)
        Me.txtCategoryName.TabIndex = 3
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(18, 126)
        Me.LabelControl7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Category:"
        '
        'cboSeverity
        '
        Me.cboSeverity.EditValue = 0
        Me.cboSeverity.Location = New System.Drawing.Point(83, 95)
        Me.cboSeverity.Name = "cboSeverity"
        Me.cboSeverity.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSeverity.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Low", 0, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Medium", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("High", 2, 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Very High", 3, 3)})
        Me.cboSeverity.Properties.SmallImages = Me.ImageList1
        Me.cboSeverity.Size = New System.Drawing.Size(395, 22)
        Me.cboSeverity.TabIndex = 2
        '
        'chkShowOnStartPage
        '
        Me.chkShowOnStartPage.Location = New System.Drawing.Point(16, 177)
        Me.chkShowOnStartPage.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkShowOnStartPage.Name = "chkShowOnStartPage"
        Me.chkShowOnStartPage.Properties.Caption = "Show this Alert on the Start page"
        Me.chkShowOnStartPage.Size = New System.Drawing.Size(290, 19)
        Me.chkShowOnStartPage.TabIndex = 6
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(17, 99)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl3.TabIndex = 6
        Me.LabelControl3.Text = "Severity:"
        '
        'chkEmailThisAlert
        '
        Me.chkEmailThisAlert.Location = New System.Drawing.Point(16, 199)
        Me.chkEmailThisAlert.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkEmailThisAlert.Name = "chkEmailThisAlert"
        Me.chkEmailThisAlert.Properties.Caption = "E-mail this Alert to me and the users I've shared it with"
        Me.chkEmailThisAlert.Size = New System.Drawing.Size(290, 19)
        Me.chkEmailThisAlert.TabIndex = 7
        '
        'txtAlertText
        '
        Me.txtAlertText.Location = New System.Drawing.Point(83, 70)
        Me.txtAlertText.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAlertText.Name = "txtAlertText"
        Me.txtAlertText.Properties.MaxLength = 60
        Me.txtAlertText.Size = New System.Drawing.Size(395, 20)
        Me.txtAlertText.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(17, 72)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Alert Text:"
        '
        'txtAlertName
        '
        Me.txtAlertName.Location = New System.Drawing.Point(83, 44)
        Me.txtAlertName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAlertName.Name = "txtAlertName"
        Me.txtAlertName.Properties.MaxLength = 60
        Me.txtAlertName.Size = New System.Drawing.Size(395, 20)
        Me.txtAlertName.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(18, 47)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Alert Name:"
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(16, 15)
        Me.chkEnabled.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Properties.Caption = "Publish "
        Me.chkEnabled.Size = New System.Drawing.Size(290, 19)
        Me.chkEnabled.TabIndex = 5
        Me.chkEnabled.ToolTip = "With one click you can enable or disable this Alert"
        '
        'tpShares
        '
        Me.tpShares.Controls.Add(Me.LabelControl6)
        Me.tpShares.Controls.Add(Me.LabelControl5)
        Me.tpShares.Controls.Add(Me.LabelControl4)
        Me.tpShares.Controls.Add(Me.btnRemoveAllR)
        Me.tpShares.Controls.Add(Me.btnRemoveOneR)
        Me.tpShares.Controls.Add(Me.btnSelectAllR)
        Me.tpShares.Controls.Add(Me.btnSelectOneR)
        Me.tpShares.Controls.Add(Me.slSelected)
        Me.tpShares.Controls.Add(Me.alAvailable)
        Me.tpShares.Controls.Add(Me.rdoUsersRoles)
        Me.tpShares.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.tpShares.Name = "tpShares"
        Me.tpShares.Size = New System.Drawing.Size(498, 368)
        Me.tpShares.Text = "Share"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(270, 45)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl6.TabIndex = 57
        Me.LabelControl6.Text = "Selected:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(15, 44)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl5.TabIndex = 56
        Me.LabelControl5.Text = "Available:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(15, 14)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(296, 13)
        Me.LabelControl4.TabIndex = 55
        Me.LabelControl4.Text = "Select the Users / Roles you would like to share this Alert with"
        '
        'btnRemoveAllR
        '
        Me.btnRemoveAllR.Location = New System.Drawing.Point(220, 202)
        Me.btnRemoveAllR.Name = "btnRemoveAllR"
        Me.btnRemoveAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveAllR.TabIndex = 4
        Me.btnRemoveAllR.Text = "<<"
        '
        'btnRemoveOneR
        '
        Me.btnRemoveOneR.Location = New System.Drawing.Point(220, 173)
        Me.btnRemoveOneR.Name = "btnRemoveOneR"
        Me.btnRemoveOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnRemoveOneR.TabIndex = 3
        Me.btnRemoveOneR.Text = "<"
        '
        'btnSelectAllR
        '
        Me.btnSelectAllR.Location = New System.Drawing.Point(220, 122)
        Me.btnSelectAllR.Name = "btnSelectAllR"
        Me.btnSelectAllR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectAllR.TabIndex = 2
        Me.btnSelectAllR.Text = ">>"
        '
        'btnSelectOneR
        '
        Me.btnSelectOneR.Location = New System.Drawing.Point(220, 93)
        Me.btnSelectOneR.Name = "btnSelectOneR"
        Me.btnSelectOneR.Size = New System.Drawing.Size(36, 23)
        Me.btnSelectOneR.TabIndex = 1
        Me.btnSelectOneR.Text = ">"
        '
        'slSelected
        '
        Me.slSelected.FormattingEnabled = True
        Me.slSelected.Location = New System.Drawing.Point(270, 61)
        Me.slSelected.Name = "slSelected"
        Me.slSelected.Size = New System.Drawing.Size(191, 277)
        Me.slSelected.TabIndex = 5
        '
        'alAvailable
        '
        Me.alAvailable.FormattingEnabled = True
        Me.alAvailable.Location = New System.Drawing.Point(15, 61)
        Me.alAvailable.Name = "alAvailable"
        Me.alAvailable.Size = New System.Drawing.Size(191, 277)
        Me.alAvailable.TabIndex = 0
        '
        'rdoUsersRoles
        '
        Me.rdoUsersRoles.EditValue = "Users"
        Me.rdoUsersRoles.Location = New System.Drawing.Point(69, 41)
        Me.rdoUsersRoles.Margin = New System.Windows.Forms.Padding(0)
        Me.rdoUsersRoles.Name = "rdoUsersRoles"
        Me.rdoUsersRoles.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoUsersRoles.Properties.Appearance.Options.UseBackColor = True
        Me.rdoUsersRoles.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoUsersRoles.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Users", "Users"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Roles", "Roles")})
        Me.rdoUsersRoles.Size = New System.Drawing.Size(130, 18)
        Me.rdoUsersRoles.TabIndex = 7
        '
        'tpScheduler
        '
        Me.tpScheduler.Controls.Add(Me.SchedulerInt)
        Me.tpScheduler.Name = "tpScheduler"
        Me.tpScheduler.Size = New System.Drawing.Size(498, 368)
        Me.tpScheduler.Text = "Schedule"
        '
        'SchedulerInt
        '
        Me.SchedulerInt.JobName = Nothing
        Me.SchedulerInt.JobPath = Nothing
        Me.SchedulerInt.Location = New System.Drawing.Point(3, 3)
        Me.SchedulerInt.Name = "SchedulerInt"
        Me.SchedulerInt.ScheduledBy = Nothing
        Me.SchedulerInt.SchedulerObject = Nothing
        Me.SchedulerInt.Size = New System.Drawing.Size(492, 367)
        Me.SchedulerInt.TabIndex = 0
        '
        'tpRun
        '
        Me.tpRun.Controls.Add(Me.LabelControl12)
        Me.tpRun.Controls.Add(Me.btnRunAlert)
        Me.tpRun.Controls.Add(Me.LabelControl11)
        Me.tpRun.Controls.Add(Me.LabelControl10)
        Me.tpRun.Controls.Add(Me.LabelControl9)
        Me.tpRun.Controls.Add(Me.rdoWhoToRunAlertFor)
        Me.tpRun.Name = "tpRun"
        Me.tpRun.Size = New System.Drawing.Size(498, 368)
        Me.tpRun.Text = "Run"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(10, 52)
        Me.LabelControl12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(124, 13)
        Me.LabelControl12.TabIndex = 43
        Me.LabelControl12.Text = "to force it to update now."
        '
        'btnRunAlert
        '
        Me.btnRunAlert.Location = New System.Drawing.Point(419, 166)
        Me.btnRunAlert.Name = "btnRunAlert"
        Me.btnRunAlert.Size = New System.Drawing.Size(66, 23)
        Me.btnRunAlert.TabIndex = 42
        Me.btnRunAlert.Text = "Submit"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(10, 35)
        Me.LabelControl11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(455, 13)
        Me.LabelControl11.TabIndex = 6
        Me.LabelControl11.Text = "submit a request to the BlueSky Server to manually kick off the Alert process for" & _
            " this Workbook"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(10, 87)
        Me.LabelControl10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(326, 13)
        Me.LabelControl10.TabIndex = 5
        Me.LabelControl10.Text = "Select who you want to run the Alert for and click the Submit button"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(10, 18)
        Me.LabelControl9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(418, 13)
        Me.LabelControl9.TabIndex = 4
        Me.LabelControl9.Text = "Alerts are run on the BlueSky Server in a background process.  On this screen, yo" & _
            "u can"
        '
        'rdoWhoToRunAlertFor
        '
        Me.rdoWhoToRunAlertFor.EditValue = 0
        Me.rdoWhoToRunAlertFor.Location = New System.Drawing.Point(10, 105)
        Me.rdoWhoToRunAlertFor.Name = "rdoWhoToRunAlertFor"
        Me.rdoWhoToRunAlertFor.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Just me"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Me, and everyone I've shared it with")})
        Me.rdoWhoToRunAlertFor.Size = New System.Drawing.Size(475, 46)
        Me.rdoWhoToRunAlertFor.TabIndex = 0
        '
        'tpQuickHelp
        '
        Me.tpQuickHelp.Controls.Add(Me.Panel2)
        Me.tpQuickHelp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.tpQuickHelp.Name = "tpQuickHelp"
        Me.tpQuickHelp.Size = New System.Drawing.Size(498, 368)
        Me.tpQuickHelp.Text = "Quick Help"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.Location = New System.Drawing.Point(13, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(470, 337)
        Me.Panel2.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(337, 469)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(83, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(426, 469)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnRefreshSchedule
        '
        Me.btnRefreshSchedule.Location = New System.Drawing.Point(103, 468)
        Me.btnRefreshSchedule.Name = "btnRefreshSchedule"
        Me.btnRefreshSchedule.Size = New System.Drawing.Size(66, 23)
        Me.btnRefreshSchedule.TabIndex = 41
        Me.btnRefreshSchedule.Text = "Refresh"
        Me.btnRefreshSchedule.Visible = False
        '
        'btnUnSchedule
        '
        Me.btnUnSchedule.Location = New System.Drawing.Point(12, 468)
        Me.btnUnSchedule.Name = "btnUnSchedule"
        Me.btnUnSchedule.Size = New System.Drawing.Size(85, 23)
        Me.btnUnSchedule.TabIndex = 40
        Me.btnUnSchedule.Text = "Unschedule"
        Me.btnUnSchedule.Visible = False
        '
        'AlertWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 503)
        Me.Controls.Add(Me.btnRefreshSchedule)
        Me.Controls.Add(Me.btnUnSchedule)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlertWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alert"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpConfigure.ResumeLayout(False)
        Me.tpConfigure.PerformLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.txtCategoryName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSeverity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOnStartPage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailThisAlert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlertText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlertName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpShares.ResumeLayout(False)
        Me.tpShares.PerformLayout()
        CType(Me.rdoUsersRoles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpScheduler.ResumeLayout(False)
        Me.tpRun.ResumeLayout(False)
        Me.tpRun.PerformLayout()
        CType(Me.rdoWhoToRunAlertFor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpQuickHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpQuickHelp As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpConfigure As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtAlertText As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAlertName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkEmailThisAlert As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpShares As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRemoveAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents slSelected As System.Windows.Forms.ListBox
    Friend WithEvents alAvailable As System.Windows.Forms.ListBox
    Friend WithEvents chkShowOnStartPage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdoUsersRoles As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cboSeverity As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblPreviewSeverity As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreviewText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreviewRecordCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCategoryNameEllipse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtCategoryName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPreviewCategoryName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tpScheduler As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SchedulerInt As NorteVo.BlueSkyScheduler.SchedulerInterface
    Friend WithEvents btnRefreshSchedule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUnSchedule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpRun As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoWhoToRunAlertFor As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRunAlert As DevExpress.XtraEditors.SimpleButton
End Class
