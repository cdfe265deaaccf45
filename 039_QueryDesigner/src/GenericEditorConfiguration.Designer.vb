<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenericEditorConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenericEditorConfiguration))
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
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblHeaderDescription = New System.Windows.Forms.Label
        Me.lblHeaderText = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.lblID = New DevExpress.XtraEditors.LabelControl
        Me.llDatabaseConnection = New System.Windows.Forms.LinkLabel
        Me.llSourceSQL = New System.Windows.Forms.LinkLabel
        Me.chkIsReadOnly = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.chkShowGroupingPanel = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl
        Me.chkAllowNewGroups = New DevExpress.XtraEditors.CheckEdit
        Me.chkAllowGroupSaveAs = New DevExpress.XtraEditors.CheckEdit
        Me.chkAllowGroupDelete = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.txtConfigName = New DevExpress.XtraEditors.TextEdit
        Me.txtConfigDesc = New DevExpress.XtraEditors.TextEdit
        Me.txtTableNameToUpdate = New DevExpress.XtraEditors.TextEdit
        Me.txtHeaderDesc = New DevExpress.XtraEditors.TextEdit
        Me.txtHeaderText = New DevExpress.XtraEditors.TextEdit
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcFieldName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcFormatType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIsKeyField = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repIsKeyField = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.gcIsIdentity = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repIsIdentity = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.gcFormatMask = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcCaption = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcIsHidden = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repIsHidden = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.gcIsEditable = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repIsEditable = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.gcWidth = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcBackColor = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repBackColor = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
        Me.gcBackColor2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repBackColor2 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
        Me.gcGradientType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repGradientType = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.gcForeColor = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repForeColor = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
        Me.gcIsComboList = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repIsComboList = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.gcComboLOV = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repComboLOV = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.gcDefaultValue = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcFixedLeft = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repFixedLeft = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.gcSequenceCode = New DevExpress.XtraGrid.Columns.GridColumn
        Me.btnSharing = New DevExpress.XtraEditors.SimpleButton
        Me.btnPreviewEditor = New DevExpress.XtraEditors.SimpleButton
        Me.txtGroupByField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtGroupByFieldCaption = New DevExpress.XtraEditors.TextEdit
        Me.btnGetTables = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl
        Me.chkAllowDeleteRows = New DevExpress.XtraEditors.CheckEdit
        Me.chkAllowAddRows = New DevExpress.XtraEditors.CheckEdit
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl
        Me.lblDateFormat = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl
        Me.cboGroupName = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl
        Me.cboConnectionTypes = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl
        Me.txtTimeoutSeconds = New DevExpress.XtraEditors.SpinEdit
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.chkIsReadOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGroupingPanel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowNewGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowGroupSaveAs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowGroupDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConfigName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConfigDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTableNameToUpdate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHeaderDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHeaderText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repIsKeyField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repIsIdentity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repIsHidden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repIsEditable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repBackColor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGradientType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repForeColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repIsComboList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repComboLOV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repFixedLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupByField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupByFieldCaption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDeleteRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowAddRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.cboGroupName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboConnectionTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTimeoutSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblHeaderDescription)
        Me.Panel3.Controls.Add(Me.lblHeaderText)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(934, 49)
        Me.Panel3.TabIndex = 6
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.Location = New System.Drawing.Point(50, 27)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(348, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "This screen allows you to configure a Data Editor in the BlueSky system"
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(50, 9)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(144, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "Data Editor Configuration"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 35)
        Me.Label1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.LabelControl22)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblID)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 691)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(934, 39)
        Me.Panel1.TabIndex = 7
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.LabelControl22.Location = New System.Drawing.Point(12, 13)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(45, 13)
        ToolTipTitleItem1.Text = "Configuration Name"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Give this editor configuration a meaningful name that the user will recognize.  T" & _
            "he user will see this name in their list of available tables that they can edit."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.LabelControl22.SuperTip = SuperToolTip1
        Me.LabelControl22.TabIndex = 47
        Me.LabelControl22.Text = "Editor Id:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(723, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(211, 39)
        Me.Panel2.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(122, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(29, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'lblID
        '
        Me.lblID.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.lblID.Location = New System.Drawing.Point(67, 13)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(25, 13)
        ToolTipTitleItem2.Text = "Configuration Name"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Give this editor configuration a meaningful name that the user will recognize.  T" & _
            "he user will see this name in their list of available tables that they can edit."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.lblID.SuperTip = SuperToolTip2
        Me.lblID.TabIndex = 46
        Me.lblID.Text = "[Id: ]"
        '
        'llDatabaseConnection
        '
        Me.llDatabaseConnection.BackColor = System.Drawing.Color.Transparent
        Me.llDatabaseConnection.Location = New System.Drawing.Point(133, 145)
        Me.llDatabaseConnection.Name = "llDatabaseConnection"
        Me.llDatabaseConnection.Size = New System.Drawing.Size(580, 15)
        Me.llDatabaseConnection.TabIndex = 2
        Me.llDatabaseConnection.TabStop = True
        Me.llDatabaseConnection.Text = "{new}"
        '
        'llSourceSQL
        '
        Me.llSourceSQL.AutoEllipsis = True
        Me.llSourceSQL.BackColor = System.Drawing.Color.Transparent
        Me.llSourceSQL.Location = New System.Drawing.Point(133, 189)
        Me.llSourceSQL.Name = "llSourceSQL"
        Me.llSourceSQL.Size = New System.Drawing.Size(580, 15)
        Me.llSourceSQL.TabIndex = 6
        Me.llSourceSQL.TabStop = True
        Me.llSourceSQL.Text = "{new}"
        '
        'chkIsReadOnly
        '
        Me.chkIsReadOnly.Location = New System.Drawing.Point(134, 275)
        Me.chkIsReadOnly.Name = "chkIsReadOnly"
        Me.chkIsReadOnly.Properties.Caption = "Read Only"
        Me.chkIsReadOnly.Size = New System.Drawing.Size(75, 19)
        Me.chkIsReadOnly.TabIndex = 9
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(13, 64)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(102, 13)
        Me.LabelControl1.TabIndex = 19
        Me.LabelControl1.Text = "Configuration Name: "
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(13, 89)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "Description: "
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(13, 145)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl3.TabIndex = 21
        Me.LabelControl3.Text = "Database Connection: "
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(13, 167)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(114, 13)
        Me.LabelControl4.TabIndex = 22
        Me.LabelControl4.Text = "Table Name to Update: "
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(13, 189)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(62, 13)
        Me.LabelControl5.TabIndex = 23
        Me.LabelControl5.Text = "Source SQL: "
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(13, 220)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl6.TabIndex = 24
        Me.LabelControl6.Text = "Header Text:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(13, 242)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(98, 13)
        Me.LabelControl7.TabIndex = 25
        Me.LabelControl7.Text = "Header Description: "
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Location = New System.Drawing.Point(13, 277)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(43, 13)
        Me.LabelControl8.TabIndex = 26
        Me.LabelControl8.Text = "Options"
        '
        'chkShowGroupingPanel
        '
        Me.chkShowGroupingPanel.Location = New System.Drawing.Point(272, 274)
        Me.chkShowGroupingPanel.Name = "chkShowGroupingPanel"
        Me.chkShowGroupingPanel.Properties.Caption = "Show Grouping Panel"
        Me.chkShowGroupingPanel.Size = New System.Drawing.Size(146, 19)
        Me.chkShowGroupingPanel.TabIndex = 10
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Location = New System.Drawing.Point(13, 334)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl9.TabIndex = 28
        Me.LabelControl9.Text = "Group By"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(136, 334)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(29, 13)
        Me.LabelControl10.TabIndex = 29
        Me.LabelControl10.Text = "Field: "
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(433, 334)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl11.TabIndex = 30
        Me.LabelControl11.Text = "Caption: "
        '
        'chkAllowNewGroups
        '
        Me.chkAllowNewGroups.Location = New System.Drawing.Point(134, 357)
        Me.chkAllowNewGroups.Name = "chkAllowNewGroups"
        Me.chkAllowNewGroups.Properties.Caption = "Allow New Groups"
        Me.chkAllowNewGroups.Size = New System.Drawing.Size(129, 19)
        Me.chkAllowNewGroups.TabIndex = 15
        '
        'chkAllowGroupSaveAs
        '
        Me.chkAllowGroupSaveAs.Location = New System.Drawing.Point(272, 357)
        Me.chkAllowGroupSaveAs.Name = "chkAllowGroupSaveAs"
        Me.chkAllowGroupSaveAs.Properties.Caption = "Allow Group Save As"
        Me.chkAllowGroupSaveAs.Size = New System.Drawing.Size(139, 19)
        Me.chkAllowGroupSaveAs.TabIndex = 16
        '
        'chkAllowGroupDelete
        '
        Me.chkAllowGroupDelete.Location = New System.Drawing.Point(431, 357)
        Me.chkAllowGroupDelete.Name = "chkAllowGroupDelete"
        Me.chkAllowGroupDelete.Properties.Caption = "Allow Group Delete"
        Me.chkAllowGroupDelete.Size = New System.Drawing.Size(139, 19)
        Me.chkAllowGroupDelete.TabIndex = 17
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Location = New System.Drawing.Point(13, 382)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl12.TabIndex = 34
        Me.LabelControl12.Text = "Columns"
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 49)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(6, 642)
        Me.Panel4.TabIndex = 35
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(928, 49)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(6, 642)
        Me.Panel5.TabIndex = 36
        '
        'txtConfigName
        '
        Me.txtConfigName.Location = New System.Drawing.Point(136, 60)
        Me.txtConfigName.Name = "txtConfigName"
        Me.txtConfigName.Properties.MaxLength = 50
        Me.txtConfigName.Size = New System.Drawing.Size(257, 20)
        Me.txtConfigName.TabIndex = 0
        '
        'txtConfigDesc
        '
        Me.txtConfigDesc.Location = New System.Drawing.Point(136, 86)
        Me.txtConfigDesc.Name = "txtConfigDesc"
        Me.txtConfigDesc.Properties.MaxLength = 500
        Me.txtConfigDesc.Size = New System.Drawing.Size(577, 20)
        Me.txtConfigDesc.TabIndex = 2
        '
        'txtTableNameToUpdate
        '
        Me.txtTableNameToUpdate.Location = New System.Drawing.Point(136, 164)
        Me.txtTableNameToUpdate.Name = "txtTableNameToUpdate"
        Me.txtTableNameToUpdate.Size = New System.Drawing.Size(257, 20)
        Me.txtTableNameToUpdate.TabIndex = 4
        '
        'txtHeaderDesc
        '
        Me.txtHeaderDesc.Location = New System.Drawing.Point(136, 240)
        Me.txtHeaderDesc.Name = "txtHeaderDesc"
        Me.txtHeaderDesc.Size = New System.Drawing.Size(577, 20)
        Me.txtHeaderDesc.TabIndex = 8
        '
        'txtHeaderText
        '
        Me.txtHeaderText.Location = New System.Drawing.Point(136, 217)
        Me.txtHeaderText.Name = "txtHeaderText"
        Me.txtHeaderText.Size = New System.Drawing.Size(257, 20)
        Me.txtHeaderText.TabIndex = 7
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grd.Location = New System.Drawing.Point(6, 401)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repIsKeyField, Me.repIsHidden, Me.repIsEditable, Me.repIsComboList, Me.repFixedLeft, Me.repGradientType, Me.repBackColor, Me.repBackColor2, Me.repForeColor, Me.repComboLOV, Me.repIsIdentity})
        Me.grd.Size = New System.Drawing.Size(922, 290)
        Me.grd.TabIndex = 18
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcFieldName, Me.gcFormatType, Me.gcIsKeyField, Me.gcIsIdentity, Me.gcFormatMask, Me.gcCaption, Me.gcIsHidden, Me.gcIsEditable, Me.gcWidth, Me.gcBackColor, Me.gcBackColor2, Me.gcGradientType, Me.gcForeColor, Me.gcIsComboList, Me.gcComboLOV, Me.gcDefaultValue, Me.gcFixedLeft, Me.gcSequenceCode})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GridView1.OptionsFilter.AllowFilterEditor = False
        Me.GridView1.OptionsFilter.AllowMRUFilterList = False
        Me.GridView1.OptionsFind.AllowFindPanel = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GridView1.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.GridView1.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'gcFieldName
        '
        Me.gcFieldName.AppearanceCell.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gcFieldName.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcFieldName.AppearanceCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gcFieldName.AppearanceCell.Options.UseBackColor = True
        Me.gcFieldName.AppearanceCell.Options.UseFont = True
        Me.gcFieldName.Caption = "Field Name"
        Me.gcFieldName.FieldName = "FIELDNAME"
        Me.gcFieldName.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        Me.gcFieldName.Name = "gcFieldName"
        Me.gcFieldName.OptionsColumn.AllowEdit = False
        Me.gcFieldName.OptionsColumn.ReadOnly = True
        Me.gcFieldName.Visible = True
        Me.gcFieldName.VisibleIndex = 0
        Me.gcFieldName.Width = 100
        '
        'gcFormatType
        '
        Me.gcFormatType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcFormatType.AppearanceCell.Options.UseFont = True
        Me.gcFormatType.Caption = "Field Type"
        Me.gcFormatType.FieldName = "FORMATTYPE"
        Me.gcFormatType.Name = "gcFormatType"
        Me.gcFormatType.OptionsColumn.AllowEdit = False
        Me.gcFormatType.OptionsColumn.ReadOnly = True
        Me.gcFormatType.Visible = True
        Me.gcFormatType.VisibleIndex = 1
        Me.gcFormatType.Width = 59
        '
        'gcIsKeyField
        '
        Me.gcIsKeyField.Caption = "Is Key"
        Me.gcIsKeyField.ColumnEdit = Me.repIsKeyField
        Me.gcIsKeyField.FieldName = "ISKEYFIELD"
        Me.gcIsKeyField.Name = "gcIsKeyField"
        Me.gcIsKeyField.Visible = True
        Me.gcIsKeyField.VisibleIndex = 2
        Me.gcIsKeyField.Width = 40
        '
        'repIsKeyField
        '
        Me.repIsKeyField.AutoHeight = False
        Me.repIsKeyField.Name = "repIsKeyField"
        '
        'gcIsIdentity
        '
        Me.gcIsIdentity.Caption = "Identity"
        Me.gcIsIdentity.ColumnEdit = Me.repIsIdentity
        Me.gcIsIdentity.FieldName = "ISIDENTITY"
        Me.gcIsIdentity.Name = "gcIsIdentity"
        Me.gcIsIdentity.Visible = True
        Me.gcIsIdentity.VisibleIndex = 3
        Me.gcIsIdentity.Width = 52
        '
        'repIsIdentity
        '
        Me.repIsIdentity.AutoHeight = False
        Me.repIsIdentity.Name = "repIsIdentity"
        '
        'gcFormatMask
        '
        Me.gcFormatMask.Caption = "Format Mask"
        Me.gcFormatMask.FieldName = "FORMATMASK"
        Me.gcFormatMask.Name = "gcFormatMask"
        Me.gcFormatMask.Visible = True
        Me.gcFormatMask.VisibleIndex = 4
        '
        'gcCaption
        '
        Me.gcCaption.Caption = "Caption"
        Me.gcCaption.FieldName = "CAPTION"
        Me.gcCaption.Name = "gcCaption"
        Me.gcCaption.Visible = True
        Me.gcCaption.VisibleIndex = 5
        Me.gcCaption.Width = 100
        '
        'gcIsHidden
        '
        Me.gcIsHidden.Caption = "Hidden"
        Me.gcIsHidden.ColumnEdit = Me.repIsHidden
        Me.gcIsHidden.FieldName = "ISHIDDEN"
        Me.gcIsHidden.Name = "gcIsHidden"
        Me.gcIsHidden.Visible = True
        Me.gcIsHidden.VisibleIndex = 6
        Me.gcIsHidden.Width = 46
        '
        'repIsHidden
        '
        Me.repIsHidden.AutoHeight = False
        Me.repIsHidden.Name = "repIsHidden"
        '
        'gcIsEditable
        '
        Me.gcIsEditable.Caption = "Editable"
        Me.gcIsEditable.ColumnEdit = Me.repIsEditable
        Me.gcIsEditable.FieldName = "ISEDITABLE"
        Me.gcIsEditable.Name = "gcIsEditable"
        Me.gcIsEditable.Visible = True
        Me.gcIsEditable.VisibleIndex = 7
        Me.gcIsEditable.Width = 51
        '
        'repIsEditable
        '
        Me.repIsEditable.AutoHeight = False
        Me.repIsEditable.Name = "repIsEditable"
        '
        'gcWidth
        '
        Me.gcWidth.Caption = "Width"
        Me.gcWidth.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcWidth.FieldName = "WIDTH"
        Me.gcWidth.Name = "gcWidth"
        Me.gcWidth.Visible = True
        Me.gcWidth.VisibleIndex = 8
        Me.gcWidth.Width = 54
        '
        'gcBackColor
        '
        Me.gcBackColor.Caption = "BackColor"
        Me.gcBackColor.ColumnEdit = Me.repBackColor
        Me.gcBackColor.FieldName = "BACKCOLOR"
        Me.gcBackColor.Name = "gcBackColor"
        Me.gcBackColor.Visible = True
        Me.gcBackColor.VisibleIndex = 9
        Me.gcBackColor.Width = 61
        '
        'repBackColor
        '
        Me.repBackColor.AutoHeight = False
        Me.repBackColor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repBackColor.Name = "repBackColor"
        '
        'gcBackColor2
        '
        Me.gcBackColor2.Caption = "BackColor2"
        Me.gcBackColor2.ColumnEdit = Me.repBackColor2
        Me.gcBackColor2.FieldName = "BACKCOLOR2"
        Me.gcBackColor2.Name = "gcBackColor2"
        Me.gcBackColor2.Visible = True
        Me.gcBackColor2.VisibleIndex = 10
        Me.gcBackColor2.Width = 68
        '
        'repBackColor2
        '
        Me.repBackColor2.AutoHeight = False
        Me.repBackColor2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repBackColor2.Name = "repBackColor2"
        '
        'gcGradientType
        '
        Me.gcGradientType.Caption = "Gradient"
        Me.gcGradientType.ColumnEdit = Me.repGradientType
        Me.gcGradientType.FieldName = "GRADIENTTYPE"
        Me.gcGradientType.Name = "gcGradientType"
        Me.gcGradientType.Visible = True
        Me.gcGradientType.VisibleIndex = 11
        Me.gcGradientType.Width = 60
        '
        'repGradientType
        '
        Me.repGradientType.AutoHeight = False
        Me.repGradientType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGradientType.Name = "repGradientType"
        '
        'gcForeColor
        '
        Me.gcForeColor.Caption = "ForeColor"
        Me.gcForeColor.ColumnEdit = Me.repForeColor
        Me.gcForeColor.FieldName = "FORECOLOR"
        Me.gcForeColor.Name = "gcForeColor"
        Me.gcForeColor.Visible = True
        Me.gcForeColor.VisibleIndex = 12
        Me.gcForeColor.Width = 60
        '
        'repForeColor
        '
        Me.repForeColor.AutoHeight = False
        Me.repForeColor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repForeColor.Name = "repForeColor"
        '
        'gcIsComboList
        '
        Me.gcIsComboList.Caption = "Is Combo"
        Me.gcIsComboList.ColumnEdit = Me.repIsComboList
        Me.gcIsComboList.FieldName = "ISCOMBOLIST"
        Me.gcIsComboList.Name = "gcIsComboList"
        Me.gcIsComboList.Visible = True
        Me.gcIsComboList.VisibleIndex = 13
        Me.gcIsComboList.Width = 60
        '
        'repIsComboList
        '
        Me.repIsComboList.AutoHeight = False
        Me.repIsComboList.Name = "repIsComboList"
        '
        'gcComboLOV
        '
        Me.gcComboLOV.Caption = "LOV"
        Me.gcComboLOV.ColumnEdit = Me.repComboLOV
        Me.gcComboLOV.FieldName = "COMBOLOV"
        Me.gcComboLOV.Name = "gcComboLOV"
        Me.gcComboLOV.Visible = True
        Me.gcComboLOV.VisibleIndex = 14
        Me.gcComboLOV.Width = 100
        '
        'repComboLOV
        '
        Me.repComboLOV.AutoHeight = False
        Me.repComboLOV.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.repComboLOV.Name = "repComboLOV"
        '
        'gcDefaultValue
        '
        Me.gcDefaultValue.Caption = "Def. Value"
        Me.gcDefaultValue.FieldName = "DEFAULTVALUE"
        Me.gcDefaultValue.Name = "gcDefaultValue"
        Me.gcDefaultValue.Visible = True
        Me.gcDefaultValue.VisibleIndex = 15
        '
        'gcFixedLeft
        '
        Me.gcFixedLeft.Caption = "Fixed Left"
        Me.gcFixedLeft.ColumnEdit = Me.repFixedLeft
        Me.gcFixedLeft.FieldName = "FIXEDLEFT"
        Me.gcFixedLeft.Name = "gcFixedLeft"
        Me.gcFixedLeft.Visible = True
        Me.gcFixedLeft.VisibleIndex = 16
        Me.gcFixedLeft.Width = 50
        '
        'repFixedLeft
        '
        Me.repFixedLeft.AutoHeight = False
        Me.repFixedLeft.Name = "repFixedLeft"
        '
        'gcSequenceCode
        '
        Me.gcSequenceCode.Caption = "Database Sequence Code"
        Me.gcSequenceCode.FieldName = "SEQUENCECODE"
        Me.gcSequenceCode.Name = "gcSequenceCode"
        Me.gcSequenceCode.Visible = True
        Me.gcSequenceCode.VisibleIndex = 17
        Me.gcSequenceCode.Width = 250
        '
        'btnSharing
        '
        Me.btnSharing.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnSharing.Appearance.Options.UseFont = True
        Me.btnSharing.Image = CType(resources.GetObject("btnSharing.Image"), System.Drawing.Image)
        Me.btnSharing.Location = New System.Drawing.Point(24, 122)
        Me.btnSharing.LookAndFeel.SkinName = "Money Twins"
        Me.btnSharing.Name = "btnSharing"
        Me.btnSharing.Size = New System.Drawing.Size(158, 77)
        Me.btnSharing.TabIndex = 1
        Me.btnSharing.Text = "Access Control"
        '
        'btnPreviewEditor
        '
        Me.btnPreviewEditor.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnPreviewEditor.Appearance.Options.UseFont = True
        Me.btnPreviewEditor.Image = CType(resources.GetObject("btnPreviewEditor.Image"), System.Drawing.Image)
        Me.btnPreviewEditor.Location = New System.Drawing.Point(24, 30)
        Me.btnPreviewEditor.Name = "btnPreviewEditor"
        Me.btnPreviewEditor.Size = New System.Drawing.Size(158, 77)
        Me.btnPreviewEditor.TabIndex = 0
        Me.btnPreviewEditor.Text = "Preview Editor"
        '
        'txtGroupByField
        '
        Me.txtGroupByField.Location = New System.Drawing.Point(171, 331)
        Me.txtGroupByField.Name = "txtGroupByField"
        Me.txtGroupByField.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGroupByField.Size = New System.Drawing.Size(247, 20)
        Me.txtGroupByField.TabIndex = 13
        '
        'txtGroupByFieldCaption
        '
        Me.txtGroupByFieldCaption.Location = New System.Drawing.Point(483, 331)
        Me.txtGroupByFieldCaption.Name = "txtGroupByFieldCaption"
        Me.txtGroupByFieldCaption.Size = New System.Drawing.Size(230, 20)
        Me.txtGroupByFieldCaption.TabIndex = 14
        '
        'btnGetTables
        '
        Me.btnGetTables.Location = New System.Drawing.Point(397, 164)
        Me.btnGetTables.Name = "btnGetTables"
        Me.btnGetTables.Size = New System.Drawing.Size(29, 20)
        Me.btnGetTables.TabIndex = 5
        Me.btnGetTables.Text = " ... "
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl13.Location = New System.Drawing.Point(398, 63)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem3.Text = "Configuration Name"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Give this editor configuration a meaningful name that the user will recognize.  T" & _
            "he user will see this name in their list of available tables that they can edit."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.LabelControl13.SuperTip = SuperToolTip3
        Me.LabelControl13.TabIndex = 37
        Me.LabelControl13.Text = "?"
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl14.Location = New System.Drawing.Point(718, 89)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem4.Text = "Description"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Give this editor configuration a meaningful description.  The user will see this d" & _
            "escription in their list of available tables that they can edit."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.LabelControl14.SuperTip = SuperToolTip4
        Me.LabelControl14.TabIndex = 38
        Me.LabelControl14.Text = "?"
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl15.Location = New System.Drawing.Point(431, 168)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem5.Text = "Table Name to Update"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "This is the name of the physical table in the database that will get updated with " & _
            "the actual values the user enters"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.LabelControl15.SuperTip = SuperToolTip5
        Me.LabelControl15.TabIndex = 39
        Me.LabelControl15.Text = "?"
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl16.Location = New System.Drawing.Point(398, 220)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem6.Text = "Header Text"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "This is the Header text of the editor window that will be shown to the users"
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.LabelControl16.SuperTip = SuperToolTip6
        Me.LabelControl16.TabIndex = 40
        Me.LabelControl16.Text = "?"
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl17.Location = New System.Drawing.Point(719, 244)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem7.Text = "Header Description"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "This is the Header Description of the editor that will be shown at the top of the" & _
            " window" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.LabelControl17.SuperTip = SuperToolTip7
        Me.LabelControl17.TabIndex = 41
        Me.LabelControl17.Text = "?"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl18.Location = New System.Drawing.Point(422, 335)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem8.Text = "Group By Field"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "You can logically separate the data in the editor into ""chunks"" that will allow t" & _
            "hem to focus on one group of data at a time.  For instance; by retailer"
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.LabelControl18.SuperTip = SuperToolTip8
        Me.LabelControl18.TabIndex = 42
        Me.LabelControl18.Text = "?"
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl19.Location = New System.Drawing.Point(719, 335)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem9.Text = "Group By Field Caption"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "This is the caption next to the group by field that will be shown on the window t" & _
            "o the users.  Set this to a short, meaningful name that describes the Group By F" & _
            "ield. For instance: ""Retailers"""
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        Me.LabelControl19.SuperTip = SuperToolTip9
        Me.LabelControl19.TabIndex = 43
        Me.LabelControl19.Text = "?"
        '
        'chkAllowDeleteRows
        '
        Me.chkAllowDeleteRows.Location = New System.Drawing.Point(272, 300)
        Me.chkAllowDeleteRows.Name = "chkAllowDeleteRows"
        Me.chkAllowDeleteRows.Properties.Caption = "Allow Delete Rows"
        Me.chkAllowDeleteRows.Size = New System.Drawing.Size(139, 19)
        Me.chkAllowDeleteRows.TabIndex = 12
        '
        'chkAllowAddRows
        '
        Me.chkAllowAddRows.Location = New System.Drawing.Point(134, 300)
        Me.chkAllowAddRows.Name = "chkAllowAddRows"
        Me.chkAllowAddRows.Properties.Caption = "Allow Add Rows"
        Me.chkAllowAddRows.Size = New System.Drawing.Size(129, 19)
        Me.chkAllowAddRows.TabIndex = 11
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.btnPreviewEditor)
        Me.Panel6.Controls.Add(Me.btnSharing)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(730, 49)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(198, 352)
        Me.Panel6.TabIndex = 47
        '
        'LabelControl20
        '
        Me.LabelControl20.Location = New System.Drawing.Point(458, 167)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl20.TabIndex = 48
        Me.LabelControl20.Text = "Date Format:"
        '
        'lblDateFormat
        '
        Me.lblDateFormat.Location = New System.Drawing.Point(528, 167)
        Me.lblDateFormat.Name = "lblDateFormat"
        Me.lblDateFormat.Size = New System.Drawing.Size(44, 13)
        Me.lblDateFormat.TabIndex = 49
        Me.lblDateFormat.Text = "{default}"
        '
        'LabelControl21
        '
        Me.LabelControl21.Location = New System.Drawing.Point(420, 64)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(33, 13)
        Me.LabelControl21.TabIndex = 50
        Me.LabelControl21.Text = "Group:"
        '
        'cboGroupName
        '
        Me.cboGroupName.Location = New System.Drawing.Point(464, 60)
        Me.cboGroupName.Name = "cboGroupName"
        Me.cboGroupName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboGroupName.Properties.MaxLength = 30
        Me.cboGroupName.Size = New System.Drawing.Size(249, 20)
        Me.cboGroupName.TabIndex = 1
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl23.Location = New System.Drawing.Point(718, 63)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem10.Text = "Group"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "You can assign this Editor to a group and it will be bucketed into this group on " & _
            "the Editor Management screen. "
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        Me.LabelControl23.SuperTip = SuperToolTip10
        Me.LabelControl23.TabIndex = 52
        Me.LabelControl23.Text = "?"
        '
        'cboConnectionTypes
        '
        Me.cboConnectionTypes.EditValue = "DIRECT"
        Me.cboConnectionTypes.Location = New System.Drawing.Point(136, 117)
        Me.cboConnectionTypes.Name = "cboConnectionTypes"
        Me.cboConnectionTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboConnectionTypes.Properties.Items.AddRange(New Object() {"DIRECT", "WEBSERVICE"})
        Me.cboConnectionTypes.Properties.MaxLength = 30
        Me.cboConnectionTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboConnectionTypes.Size = New System.Drawing.Size(192, 20)
        Me.cboConnectionTypes.TabIndex = 3
        '
        'LabelControl24
        '
        Me.LabelControl24.Location = New System.Drawing.Point(13, 120)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl24.TabIndex = 54
        Me.LabelControl24.Text = "Connection Method: "
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.LabelControl25.Location = New System.Drawing.Point(334, 120)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(5, 13)
        ToolTipTitleItem11.Text = "Connection Method"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "DIRECT= The editor will connect directly to the database system. (faster)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WEBSERVICE = T" & _
            "he editor will connect via the Web Services layer.  (slower)"
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        Me.LabelControl25.SuperTip = SuperToolTip11
        Me.LabelControl25.TabIndex = 55
        Me.LabelControl25.Text = "?"
        '
        'LabelControl26
        '
        Me.LabelControl26.Location = New System.Drawing.Point(354, 120)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(99, 13)
        Me.LabelControl26.TabIndex = 56
        Me.LabelControl26.Text = "Timeout in Seconds: "
        '
        'txtTimeoutSeconds
        '
        Me.txtTimeoutSeconds.EditValue = New Decimal(New Integer() {120, 0, 0, 0})
        Me.txtTimeoutSeconds.Location = New System.Drawing.Point(464, 117)
        Me.txtTimeoutSeconds.Name = "txtTimeoutSeconds"
        Me.txtTimeoutSeconds.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.txtTimeoutSeconds.Properties.MaxValue = New Decimal(New Integer() {600, 0, 0, 0})
        Me.txtTimeoutSeconds.Properties.MinValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtTimeoutSeconds.Size = New System.Drawing.Size(77, 20)
        Me.txtTimeoutSeconds.TabIndex = 57
        '
        'GenericEditorConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 730)
        Me.Controls.Add(Me.txtTimeoutSeconds)
        Me.Controls.Add(Me.LabelControl26)
        Me.Controls.Add(Me.LabelControl25)
        Me.Controls.Add(Me.LabelControl24)
        Me.Controls.Add(Me.cboConnectionTypes)
        Me.Controls.Add(Me.LabelControl23)
        Me.Controls.Add(Me.cboGroupName)
        Me.Controls.Add(Me.LabelControl21)
        Me.Controls.Add(Me.lblDateFormat)
        Me.Controls.Add(Me.LabelControl20)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.chkAllowDeleteRows)
        Me.Controls.Add(Me.chkAllowAddRows)
        Me.Controls.Add(Me.LabelControl19)
        Me.Controls.Add(Me.LabelControl18)
        Me.Controls.Add(Me.LabelControl17)
        Me.Controls.Add(Me.LabelControl16)
        Me.Controls.Add(Me.LabelControl15)
        Me.Controls.Add(Me.LabelControl14)
        Me.Controls.Add(Me.LabelControl13)
        Me.Controls.Add(Me.btnGetTables)
        Me.Controls.Add(Me.txtGroupByFieldCaption)
        Me.Controls.Add(Me.txtGroupByField)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.txtHeaderDesc)
        Me.Controls.Add(Me.txtHeaderText)
        Me.Controls.Add(Me.txtTableNameToUpdate)
        Me.Controls.Add(Me.txtConfigDesc)
        Me.Controls.Add(Me.txtConfigName)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.LabelControl12)
        Me.Controls.Add(Me.chkAllowGroupDelete)
        Me.Controls.Add(Me.chkAllowGroupSaveAs)
        Me.Controls.Add(Me.chkAllowNewGroups)
        Me.Controls.Add(Me.LabelControl11)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.chkShowGroupingPanel)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.chkIsReadOnly)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.llDatabaseConnection)
        Me.Controls.Add(Me.llSourceSQL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Blue"
        Me.MinimumSize = New System.Drawing.Size(950, 725)
        Me.Name = "GenericEditorConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Editor Configuration"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.chkIsReadOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGroupingPanel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowNewGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowGroupSaveAs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowGroupDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConfigName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConfigDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTableNameToUpdate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHeaderDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHeaderText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repIsKeyField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repIsIdentity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repIsHidden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repIsEditable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repBackColor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGradientType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repForeColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repIsComboList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repComboLOV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repFixedLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupByField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupByFieldCaption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDeleteRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowAddRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        CType(Me.cboGroupName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConnectionTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTimeoutSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderDescription As System.Windows.Forms.Label
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llDatabaseConnection As System.Windows.Forms.LinkLabel
    Friend WithEvents llSourceSQL As System.Windows.Forms.LinkLabel
    Friend WithEvents chkIsReadOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkShowGroupingPanel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAllowNewGroups As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllowGroupSaveAs As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllowGroupDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtConfigName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtConfigDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTableNameToUpdate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtHeaderDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtHeaderText As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnSharing As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPreviewEditor As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtGroupByField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtGroupByFieldCaption As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnGetTables As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcFieldName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcIsKeyField As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFormatType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFormatMask As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcCaption As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcIsHidden As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcIsEditable As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcWidth As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcBackColor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcBackColor2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcGradientType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcForeColor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcIsComboList As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcComboLOV As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDefaultValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFixedLeft As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repIsKeyField As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repIsHidden As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repIsEditable As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repIsComboList As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repFixedLeft As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repGradientType As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents repBackColor As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents repBackColor2 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents repForeColor As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents repComboLOV As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents chkAllowDeleteRows As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllowAddRows As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents gcIsIdentity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repIsIdentity As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents gcSequenceCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDateFormat As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboGroupName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboConnectionTypes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTimeoutSeconds As DevExpress.XtraEditors.SpinEdit
End Class
