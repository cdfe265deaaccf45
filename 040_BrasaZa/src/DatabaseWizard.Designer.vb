<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseWizard))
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
        Me.Header1 = New VIS.Gui.Wizard.Header
        Me.Wizard1 = New VIS.Gui.Wizard.Wizard
        Me.DBTypePage = New VIS.Gui.Wizard.WizardPage
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoMySQL = New System.Windows.Forms.RadioButton
        Me.rdoOLEDB = New System.Windows.Forms.RadioButton
        Me.rdoODBC = New System.Windows.Forms.RadioButton
        Me.rdoOracle = New System.Windows.Forms.RadioButton
        Me.rdoMSSQL = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FinishedPage = New VIS.Gui.Wizard.WizardPage
        Me.ERImage = New System.Windows.Forms.Panel
        Me.lblFinalMessage = New DevExpress.XtraEditors.LabelControl
        Me.Progress = New DevExpress.XtraEditors.ProgressBarControl
        Me.lblLoadingMessage = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit5 = New DevExpress.XtraEditors.PictureEdit
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.SelectTablesPage = New VIS.Gui.Wizard.WizardPage
        Me.btnShowAllTables = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.txtFilter = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lstTables = New DevExpress.XtraEditors.ListBoxControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit4 = New DevExpress.XtraEditors.PictureEdit
        Me.lblTableCount = New System.Windows.Forms.Label
        Me.SelectDBPage = New VIS.Gui.Wizard.WizardPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lstCatalogs = New DevExpress.XtraEditors.ListBoxControl
        Me.lblDatabaseCatalogs = New DevExpress.XtraEditors.LabelControl
        Me.lblDatabaseID = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit3 = New DevExpress.XtraEditors.PictureEdit
        Me.ConnectionInfoPage = New VIS.Gui.Wizard.WizardPage
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.ddFavs = New ScrewTurn.DropDownPanel
        Me.Dbf = New DBFavoritesBookshelf.DBFavorites
        Me.txtCatalog = New DevExpress.XtraEditors.TextEdit
        Me.btnViewConnectString = New System.Windows.Forms.LinkLabel
        Me.cboDrivers = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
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
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.cboDBDateFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Wizard1.SuspendLayout()
        Me.DBTypePage.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.FinishedPage.SuspendLayout()
        CType(Me.Progress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectTablesPage.SuspendLayout()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectDBPage.SuspendLayout()
        CType(Me.lstCatalogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectionInfoPage.SuspendLayout()
        Me.ddFavs.SuspendLayout()
        CType(Me.txtCatalog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOtherParams.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDBDateFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "This wizard will assist you in connecting to your database system."
        Me.Header1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        Me.Header1.Location = New System.Drawing.Point(0, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(570, 48)
        Me.Header1.TabIndex = 0
        Me.Header1.Title = "Database Wizard"
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.DBTypePage)
        Me.Wizard1.Controls.Add(Me.ConnectionInfoPage)
        Me.Wizard1.Controls.Add(Me.FinishedPage)
        Me.Wizard1.Controls.Add(Me.SelectTablesPage)
        Me.Wizard1.Controls.Add(Me.SelectDBPage)
        Me.Wizard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.Location = New System.Drawing.Point(0, 48)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New VIS.Gui.Wizard.WizardPage() {Me.DBTypePage, Me.ConnectionInfoPage, Me.SelectDBPage, Me.SelectTablesPage, Me.FinishedPage})
        Me.Wizard1.Size = New System.Drawing.Size(570, 338)
        Me.Wizard1.TabIndex = 1
        '
        'DBTypePage
        '
        Me.DBTypePage.Controls.Add(Me.cboDBDateFormat)
        Me.DBTypePage.Controls.Add(Me.LabelControl6)
        Me.DBTypePage.Controls.Add(Me.PictureEdit1)
        Me.DBTypePage.Controls.Add(Me.GroupBox1)
        Me.DBTypePage.Controls.Add(Me.Label1)
        Me.DBTypePage.Controls.Add(Me.Panel1)
        Me.DBTypePage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DBTypePage.IsFinishPage = False
        Me.DBTypePage.Location = New System.Drawing.Point(0, 0)
        Me.DBTypePage.Name = "DBTypePage"
        Me.DBTypePage.Size = New System.Drawing.Size(570, 290)
        Me.DBTypePage.TabIndex = 0
        '
        'PictureEdit1
        '
        Me.PictureEdit1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit1.EditValue = CType(resources.GetObject("PictureEdit1.EditValue"), Object)
        Me.PictureEdit1.Location = New System.Drawing.Point(503, 6)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem1.Text = "Connection Information"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Select the driver you would like to use" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to connect to your database system.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you are no" & _
            "t sure which driver you should use, please contact your local database administr" & _
            "ator for assistance."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.PictureEdit1.SuperTip = SuperToolTip1
        Me.PictureEdit1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoMySQL)
        Me.GroupBox1.Controls.Add(Me.rdoOLEDB)
        Me.GroupBox1.Controls.Add(Me.rdoODBC)
        Me.GroupBox1.Controls.Add(Me.rdoOracle)
        Me.GroupBox1.Controls.Add(Me.rdoMSSQL)
        Me.GroupBox1.Location = New System.Drawing.Point(139, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 136)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Database connection types"
        '
        'rdoMySQL
        '
        Me.rdoMySQL.AutoSize = True
        Me.rdoMySQL.Location = New System.Drawing.Point(6, 65)
        Me.rdoMySQL.Name = "rdoMySQL"
        Me.rdoMySQL.Size = New System.Drawing.Size(58, 17)
        Me.rdoMySQL.TabIndex = 2
        Me.rdoMySQL.Text = "MySQL"
        Me.rdoMySQL.UseVisualStyleBackColor = True
        '
        'rdoOLEDB
        '
        Me.rdoOLEDB.AutoSize = True
        Me.rdoOLEDB.Checked = True
        Me.rdoOLEDB.Location = New System.Drawing.Point(6, 109)
        Me.rdoOLEDB.Name = "rdoOLEDB"
        Me.rdoOLEDB.Size = New System.Drawing.Size(57, 17)
        Me.rdoOLEDB.TabIndex = 4
        Me.rdoOLEDB.TabStop = True
        Me.rdoOLEDB.Text = "OLEDB"
        Me.rdoOLEDB.UseVisualStyleBackColor = True
        '
        'rdoODBC
        '
        Me.rdoODBC.AutoSize = True
        Me.rdoODBC.Location = New System.Drawing.Point(6, 87)
        Me.rdoODBC.Name = "rdoODBC"
        Me.rdoODBC.Size = New System.Drawing.Size(53, 17)
        Me.rdoODBC.TabIndex = 3
        Me.rdoODBC.Text = "ODBC"
        Me.rdoODBC.UseVisualStyleBackColor = True
        '
        'rdoOracle
        '
        Me.rdoOracle.AutoSize = True
        Me.rdoOracle.Location = New System.Drawing.Point(6, 43)
        Me.rdoOracle.Name = "rdoOracle"
        Me.rdoOracle.Size = New System.Drawing.Size(56, 17)
        Me.rdoOracle.TabIndex = 1
        Me.rdoOracle.Text = "Oracle"
        Me.rdoOracle.UseVisualStyleBackColor = True
        '
        'rdoMSSQL
        '
        Me.rdoMSSQL.AutoSize = True
        Me.rdoMSSQL.Location = New System.Drawing.Point(6, 21)
        Me.rdoMSSQL.Name = "rdoMSSQL"
        Me.rdoMSSQL.Size = New System.Drawing.Size(91, 17)
        Me.rdoMSSQL.TabIndex = 0
        Me.rdoMSSQL.Text = "MS Sql Server"
        Me.rdoMSSQL.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(136, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(283, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "How would you like to connect to your database?"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(117, 290)
        Me.Panel1.TabIndex = 0
        '
        'FinishedPage
        '
        Me.FinishedPage.Controls.Add(Me.ERImage)
        Me.FinishedPage.Controls.Add(Me.lblFinalMessage)
        Me.FinishedPage.Controls.Add(Me.Progress)
        Me.FinishedPage.Controls.Add(Me.lblLoadingMessage)
        Me.FinishedPage.Controls.Add(Me.PictureEdit5)
        Me.FinishedPage.Controls.Add(Me.Panel5)
        Me.FinishedPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FinishedPage.IsFinishPage = True
        Me.FinishedPage.Location = New System.Drawing.Point(0, 0)
        Me.FinishedPage.Name = "FinishedPage"
        Me.FinishedPage.Size = New System.Drawing.Size(570, 290)
        Me.FinishedPage.TabIndex = 5
        '
        'ERImage
        '
        Me.ERImage.BackgroundImage = CType(resources.GetObject("ERImage.BackgroundImage"), System.Drawing.Image)
        Me.ERImage.Location = New System.Drawing.Point(133, 6)
        Me.ERImage.Name = "ERImage"
        Me.ERImage.Size = New System.Drawing.Size(48, 48)
        Me.ERImage.TabIndex = 15
        '
        'lblFinalMessage
        '
        Me.lblFinalMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinalMessage.Location = New System.Drawing.Point(133, 126)
        Me.lblFinalMessage.Name = "lblFinalMessage"
        Me.lblFinalMessage.Size = New System.Drawing.Size(88, 13)
        Me.lblFinalMessage.TabIndex = 14
        Me.lblFinalMessage.Text = "Final Message..."
        Me.lblFinalMessage.Visible = False
        '
        'Progress
        '
        Me.Progress.EditValue = 10
        Me.Progress.Location = New System.Drawing.Point(133, 89)
        Me.Progress.Name = "Progress"
        Me.Progress.ShowToolTips = False
        Me.Progress.Size = New System.Drawing.Size(355, 18)
        Me.Progress.TabIndex = 13
        '
        'lblLoadingMessage
        '
        Me.lblLoadingMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadingMessage.Location = New System.Drawing.Point(133, 70)
        Me.lblLoadingMessage.Name = "lblLoadingMessage"
        Me.lblLoadingMessage.Size = New System.Drawing.Size(53, 13)
        Me.lblLoadingMessage.TabIndex = 12
        Me.lblLoadingMessage.Text = "Loading..."
        '
        'PictureEdit5
        '
        Me.PictureEdit5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit5.EditValue = CType(resources.GetObject("PictureEdit5.EditValue"), Object)
        Me.PictureEdit5.Location = New System.Drawing.Point(503, 6)
        Me.PictureEdit5.Name = "PictureEdit5"
        Me.PictureEdit5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit5.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit5.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit5.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem2.Text = "Data Wizard" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Once your tables have been imported, click the Finish button"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.PictureEdit5.SuperTip = SuperToolTip2
        Me.PictureEdit5.TabIndex = 11
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(117, 290)
        Me.Panel5.TabIndex = 10
        '
        'SelectTablesPage
        '
        Me.SelectTablesPage.Controls.Add(Me.btnShowAllTables)
        Me.SelectTablesPage.Controls.Add(Me.btnApply)
        Me.SelectTablesPage.Controls.Add(Me.txtFilter)
        Me.SelectTablesPage.Controls.Add(Me.LabelControl4)
        Me.SelectTablesPage.Controls.Add(Me.Panel4)
        Me.SelectTablesPage.Controls.Add(Me.lstTables)
        Me.SelectTablesPage.Controls.Add(Me.LabelControl3)
        Me.SelectTablesPage.Controls.Add(Me.PictureEdit4)
        Me.SelectTablesPage.Controls.Add(Me.lblTableCount)
        Me.SelectTablesPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectTablesPage.IsFinishPage = False
        Me.SelectTablesPage.Location = New System.Drawing.Point(0, 0)
        Me.SelectTablesPage.Name = "SelectTablesPage"
        Me.SelectTablesPage.Size = New System.Drawing.Size(570, 290)
        Me.SelectTablesPage.TabIndex = 4
        '
        'btnShowAllTables
        '
        Me.btnShowAllTables.Location = New System.Drawing.Point(438, 255)
        Me.btnShowAllTables.Name = "btnShowAllTables"
        Me.btnShowAllTables.Size = New System.Drawing.Size(59, 23)
        Me.btnShowAllTables.TabIndex = 21
        Me.btnShowAllTables.Text = "Show All"
        Me.btnShowAllTables.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(373, 255)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(59, 23)
        Me.btnApply.TabIndex = 20
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'txtFilter
        '
        Me.txtFilter.EditValue = "*"
        Me.txtFilter.Location = New System.Drawing.Point(162, 255)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(205, 20)
        Me.txtFilter.TabIndex = 19
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(128, 255)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl4.TabIndex = 10
        Me.LabelControl4.Text = "Filter:"
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(117, 290)
        Me.Panel4.TabIndex = 9
        '
        'lstTables
        '
        Me.lstTables.Location = New System.Drawing.Point(128, 50)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstTables.Size = New System.Drawing.Size(369, 190)
        Me.lstTables.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstTables.TabIndex = 8
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(128, 19)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(272, 13)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Select the tables/views you would like to import"
        '
        'PictureEdit4
        '
        Me.PictureEdit4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit4.EditValue = CType(resources.GetObject("PictureEdit4.EditValue"), Object)
        Me.PictureEdit4.Location = New System.Drawing.Point(503, 6)
        Me.PictureEdit4.Name = "PictureEdit4"
        Me.PictureEdit4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit4.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit4.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit4.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem3.Text = "Tables and Views" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem6.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.PictureEdit4.SuperTip = SuperToolTip3
        Me.PictureEdit4.TabIndex = 6
        '
        'lblTableCount
        '
        Me.lblTableCount.AutoSize = True
        Me.lblTableCount.Location = New System.Drawing.Point(416, 33)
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
        Me.SelectDBPage.Controls.Add(Me.lblDatabaseCatalogs)
        Me.SelectDBPage.Controls.Add(Me.lblDatabaseID)
        Me.SelectDBPage.Controls.Add(Me.LabelControl2)
        Me.SelectDBPage.Controls.Add(Me.PictureEdit3)
        Me.SelectDBPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectDBPage.IsFinishPage = False
        Me.SelectDBPage.Location = New System.Drawing.Point(0, 0)
        Me.SelectDBPage.Name = "SelectDBPage"
        Me.SelectDBPage.Size = New System.Drawing.Size(570, 290)
        Me.SelectDBPage.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(117, 290)
        Me.Panel3.TabIndex = 10
        '
        'lstCatalogs
        '
        Me.lstCatalogs.Location = New System.Drawing.Point(134, 94)
        Me.lstCatalogs.Name = "lstCatalogs"
        Me.lstCatalogs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCatalogs.Size = New System.Drawing.Size(411, 176)
        Me.lstCatalogs.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstCatalogs.TabIndex = 9
        '
        'lblDatabaseCatalogs
        '
        Me.lblDatabaseCatalogs.Location = New System.Drawing.Point(134, 75)
        Me.lblDatabaseCatalogs.Name = "lblDatabaseCatalogs"
        Me.lblDatabaseCatalogs.Size = New System.Drawing.Size(49, 13)
        Me.lblDatabaseCatalogs.TabIndex = 8
        Me.lblDatabaseCatalogs.Text = "Catalogs: "
        '
        'lblDatabaseID
        '
        Me.lblDatabaseID.Location = New System.Drawing.Point(134, 45)
        Me.lblDatabaseID.Name = "lblDatabaseID"
        Me.lblDatabaseID.Size = New System.Drawing.Size(109, 13)
        Me.lblDatabaseID.TabIndex = 7
        Me.lblDatabaseID.Text = "Database Information:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(134, 16)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "Connection Successful!"
        '
        'PictureEdit3
        '
        Me.PictureEdit3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit3.EditValue = CType(resources.GetObject("PictureEdit3.EditValue"), Object)
        Me.PictureEdit3.Location = New System.Drawing.Point(503, 6)
        Me.PictureEdit3.Name = "PictureEdit3"
        Me.PictureEdit3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit3.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit3.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem4.Text = "Connection Information"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem4.Text = "You have successfully connected to your database system!  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If your database s" & _
            "ystem contains multiple catalogs, please select the catalog(s) you would like to" & _
            " work with." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.PictureEdit3.SuperTip = SuperToolTip4
        Me.PictureEdit3.TabIndex = 5
        '
        'ConnectionInfoPage
        '
        Me.ConnectionInfoPage.Controls.Add(Me.LabelControl5)
        Me.ConnectionInfoPage.Controls.Add(Me.ddFavs)
        Me.ConnectionInfoPage.Controls.Add(Me.txtCatalog)
        Me.ConnectionInfoPage.Controls.Add(Me.btnViewConnectString)
        Me.ConnectionInfoPage.Controls.Add(Me.cboDrivers)
        Me.ConnectionInfoPage.Controls.Add(Me.Panel2)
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
        Me.ConnectionInfoPage.Size = New System.Drawing.Size(570, 290)
        Me.ConnectionInfoPage.TabIndex = 2
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(136, 197)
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
        Me.ddFavs.ExpandAnimationSpeed = ScrewTurn.AnimationSpeed.Faster
        Me.ddFavs.Expanded = True
        Me.ddFavs.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddFavs.HeaderHeight = 20
        Me.ddFavs.HeaderIconNormal = CType(resources.GetObject("ddFavs.HeaderIconNormal"), System.Drawing.Bitmap)
        Me.ddFavs.HeaderIconOver = CType(resources.GetObject("ddFavs.HeaderIconOver"), System.Drawing.Bitmap)
        Me.ddFavs.HeaderText = "Favorites"
        Me.ddFavs.HomeLocation = New System.Drawing.Point(401, 10)
        Me.ddFavs.HotTrackStyle = ScrewTurn.HotTrackStyle.Disabled
        Me.ddFavs.Location = New System.Drawing.Point(401, 10)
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
        Me.txtCatalog.Location = New System.Drawing.Point(212, 194)
        Me.txtCatalog.Name = "txtCatalog"
        Me.txtCatalog.Size = New System.Drawing.Size(285, 20)
        Me.txtCatalog.TabIndex = 25
        '
        'btnViewConnectString
        '
        Me.btnViewConnectString.AutoSize = True
        Me.btnViewConnectString.Location = New System.Drawing.Point(133, 265)
        Me.btnViewConnectString.Name = "btnViewConnectString"
        Me.btnViewConnectString.Size = New System.Drawing.Size(103, 13)
        Me.btnViewConnectString.TabIndex = 21
        Me.btnViewConnectString.TabStop = True
        Me.btnViewConnectString.Text = "View Connect String"
        '
        'cboDrivers
        '
        Me.cboDrivers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboDrivers.FormattingEnabled = True
        Me.cboDrivers.Location = New System.Drawing.Point(212, 45)
        Me.cboDrivers.MaxDropDownItems = 10
        Me.cboDrivers.Name = "cboDrivers"
        Me.cboDrivers.Size = New System.Drawing.Size(285, 21)
        Me.cboDrivers.Sorted = True
        Me.cboDrivers.TabIndex = 20
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(117, 290)
        Me.Panel2.TabIndex = 19
        '
        'txtOtherParams
        '
        Me.txtOtherParams.Location = New System.Drawing.Point(212, 165)
        Me.txtOtherParams.Name = "txtOtherParams"
        Me.txtOtherParams.Size = New System.Drawing.Size(285, 20)
        Me.txtOtherParams.TabIndex = 24
        '
        'lblOtherParams
        '
        Me.lblOtherParams.Location = New System.Drawing.Point(136, 166)
        Me.lblOtherParams.Name = "lblOtherParams"
        Me.lblOtherParams.Size = New System.Drawing.Size(70, 13)
        Me.lblOtherParams.TabIndex = 15
        Me.lblOtherParams.Text = "Other Params:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(212, 135)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(285, 20)
        Me.txtPassword.TabIndex = 23
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(212, 107)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(285, 20)
        Me.txtUserName.TabIndex = 22
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(136, 135)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(50, 13)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(136, 107)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(55, 13)
        Me.lblUsername.TabIndex = 9
        Me.lblUsername.Text = "User name:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(212, 76)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(285, 20)
        Me.txtServer.TabIndex = 21
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(136, 76)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(36, 13)
        Me.lblServer.TabIndex = 7
        Me.lblServer.Text = "Server:"
        '
        'lblDriver
        '
        Me.lblDriver.Location = New System.Drawing.Point(136, 45)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(33, 13)
        Me.lblDriver.TabIndex = 6
        Me.lblDriver.Text = "Driver:"
        '
        'PictureEdit2
        '
        Me.PictureEdit2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit2.EditValue = CType(resources.GetObject("PictureEdit2.EditValue"), Object)
        Me.PictureEdit2.Location = New System.Drawing.Point(511, 3)
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit2.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit2.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem5.Text = "Connection Information"
        ToolTipItem5.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem5.Appearance.Options.UseImage = True
        ToolTipItem5.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Enter your connection information and click Next." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you are not sure " & _
            "which driver you should use, please contact your local database administrator for" & _
            " assistance."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.PictureEdit2.SuperTip = SuperToolTip5
        Me.PictureEdit2.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(136, 16)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Connection Information"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Rounded = True
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(139, 211)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(113, 13)
        Me.LabelControl6.TabIndex = 4
        Me.LabelControl6.Text = "Database Date Format:"
        '
        'cboDBDateFormat
        '
        Me.cboDBDateFormat.Location = New System.Drawing.Point(263, 208)
        Me.cboDBDateFormat.Name = "cboDBDateFormat"
        Me.cboDBDateFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDBDateFormat.Properties.Items.AddRange(New Object() {"MM/dd/yyyy", "yyyy-MM-dd", "dd-MMM-yyyy"})
        Me.cboDBDateFormat.Size = New System.Drawing.Size(212, 20)
        Me.cboDBDateFormat.TabIndex = 5
        '
        'DatabaseWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(570, 386)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DatabaseWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Wizard"
        Me.Wizard1.ResumeLayout(False)
        Me.DBTypePage.ResumeLayout(False)
        Me.DBTypePage.PerformLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FinishedPage.ResumeLayout(False)
        Me.FinishedPage.PerformLayout()
        CType(Me.Progress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectTablesPage.ResumeLayout(False)
        Me.SelectTablesPage.PerformLayout()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectDBPage.ResumeLayout(False)
        Me.SelectDBPage.PerformLayout()
        CType(Me.lstCatalogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectionInfoPage.ResumeLayout(False)
        Me.ConnectionInfoPage.PerformLayout()
        Me.ddFavs.ResumeLayout(False)
        CType(Me.txtCatalog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOtherParams.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDBDateFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Header1 As VIS.Gui.Wizard.Header
    Friend WithEvents Wizard1 As VIS.Gui.Wizard.Wizard
    Friend WithEvents DBTypePage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ConnectionInfoPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents SelectDBPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents SelectTablesPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoODBC As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOracle As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMSSQL As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoOLEDB As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblDriver As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOtherParams As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOtherParams As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDatabaseID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit3 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lstCatalogs As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblDatabaseCatalogs As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstTables As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit4 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cboDrivers As System.Windows.Forms.ComboBox
    Friend WithEvents btnViewConnectString As System.Windows.Forms.LinkLabel
    Friend WithEvents txtCatalog As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FinishedPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit5 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Progress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblFinalMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnShowAllTables As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents txtFilter As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTableCount As System.Windows.Forms.Label
    Friend WithEvents ERImage As System.Windows.Forms.Panel
    Friend WithEvents ddFavs As ScrewTurn.DropDownPanel
    Friend WithEvents Dbf As DBFavoritesBookshelf.DBFavorites
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoMySQL As System.Windows.Forms.RadioButton
    Friend WithEvents cboDBDateFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl

End Class
