<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastPriceListManagement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastPriceListManagement))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cboPriceList = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.nbNew = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbSave = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbSaveAs = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbPrint = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbExportToExcel = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup3 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.nbAutoGenerate = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.nbDeletePriceList = New DevExpress.XtraNavBar.NavBarItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.grd = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cPriceListId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cCustomerId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repCustomerIdCombo = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.cProductId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repProductIdCombo = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.cSellingPrice = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repSellingPriceCalc = New DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit()
        Me.cStandardCost = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repCostCalc = New DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit()
        Me.cEffectiveFromDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repDateEditorFrom = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.cEffectiveToDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repDateEditorTo = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.MessagePanel = New System.Windows.Forms.Panel()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.cboPriceList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repCustomerIdCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repProductIdCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repSellingPriceCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repCostCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditorFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditorFrom.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditorTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditorTo.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 516)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(792, 39)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(616, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(176, 39)
        Me.Panel2.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(87, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(6, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(792, 49)
        Me.Panel3.TabIndex = 5
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cboPriceList)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(512, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(280, 49)
        Me.Panel4.TabIndex = 3
        '
        'cboPriceList
        '
        Me.cboPriceList.Location = New System.Drawing.Point(13, 23)
        Me.cboPriceList.Name = "cboPriceList"
        Me.cboPriceList.Properties.AppearanceDisabled.BackColor = System.Drawing.Color.White
        Me.cboPriceList.Properties.AppearanceDisabled.Options.UseBackColor = True
        Me.cboPriceList.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.cboPriceList.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.cboPriceList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPriceList.Properties.ImmediatePopup = True
        Me.cboPriceList.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboPriceList.Size = New System.Drawing.Size(253, 20)
        Me.cboPriceList.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(10, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 14)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Current Price List:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(45, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(254, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Manage price lists used in BlueSky Demand Planning"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(45, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Price List Management"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 0
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarGroup3, Me.NavBarGroup2})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbNew, Me.nbSave, Me.nbSaveAs, Me.nbExportToExcel, Me.nbDeletePriceList, Me.nbAutoGenerate, Me.nbPrint})
        Me.NavBarControl1.LargeImages = Me.ImageList1
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 49)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 102
        Me.NavBarControl1.Size = New System.Drawing.Size(91, 467)
        Me.NavBarControl1.TabIndex = 6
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
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbNew), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbSave), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbSaveAs), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbPrint), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbExportToExcel)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'nbNew
        '
        Me.nbNew.Caption = "New"
        Me.nbNew.Hint = "Create a new Price List"
        Me.nbNew.LargeImageIndex = 0
        Me.nbNew.Name = "nbNew"
        '
        'nbSave
        '
        Me.nbSave.Caption = "Save"
        Me.nbSave.Hint = "Save the active Price List"
        Me.nbSave.LargeImageIndex = 1
        Me.nbSave.Name = "nbSave"
        '
        'nbSaveAs
        '
        Me.nbSaveAs.Caption = "Save As..."
        Me.nbSaveAs.Hint = "Save the active Price List to another name (copy it)"
        Me.nbSaveAs.LargeImageIndex = 2
        Me.nbSaveAs.Name = "nbSaveAs"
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
        'NavBarGroup3
        '
        Me.NavBarGroup3.Caption = "Imports"
        Me.NavBarGroup3.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarGroup3.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.NavBarGroup3.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbAutoGenerate)})
        Me.NavBarGroup3.Name = "NavBarGroup3"
        '
        'nbAutoGenerate
        '
        Me.nbAutoGenerate.Caption = "Auto Generate from History Data"
        Me.nbAutoGenerate.LargeImageIndex = 5
        Me.nbAutoGenerate.Name = "nbAutoGenerate"
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Caption = "Delete"
        Me.NavBarGroup2.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarGroup2.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.NavBarGroup2.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbDeletePriceList)})
        Me.NavBarGroup2.Name = "NavBarGroup2"
        '
        'nbDeletePriceList
        '
        Me.nbDeletePriceList.Caption = "Delete"
        Me.nbDeletePriceList.LargeImageIndex = 4
        Me.nbDeletePriceList.Name = "nbDeletePriceList"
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
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(91, 49)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(6, 467)
        Me.SplitterControl1.TabIndex = 7
        Me.SplitterControl1.TabStop = False
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(97, 49)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repDateEditorFrom, Me.repDateEditorTo, Me.repCustomerIdCombo, Me.repProductIdCombo, Me.repSellingPriceCalc, Me.repCostCalc})
        Me.grd.Size = New System.Drawing.Size(695, 467)
        Me.grd.TabIndex = 8
        Me.grd.UseEmbeddedNavigator = True
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cPriceListId, Me.cCustomerId, Me.cProductId, Me.cSellingPrice, Me.cStandardCost, Me.cEffectiveFromDate, Me.cEffectiveToDate})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
        Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        '
        'cPriceListId
        '
        Me.cPriceListId.Caption = "Price List"
        Me.cPriceListId.FieldName = "PRICELIST_ID"
        Me.cPriceListId.Name = "cPriceListId"
        '
        'cCustomerId
        '
        Me.cCustomerId.Caption = "Customer Id"
        Me.cCustomerId.ColumnEdit = Me.repCustomerIdCombo
        Me.cCustomerId.DisplayFormat.FormatString = "$ ###,##0.00"
        Me.cCustomerId.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.cCustomerId.FieldName = "CUSTOMER_ID"
        Me.cCustomerId.Name = "cCustomerId"
        Me.cCustomerId.OptionsColumn.AllowShowHide = False
        Me.cCustomerId.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.cCustomerId.Visible = True
        Me.cCustomerId.VisibleIndex = 0
        '
        'repCustomerIdCombo
        '
        Me.repCustomerIdCombo.AutoHeight = False
        Me.repCustomerIdCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repCustomerIdCombo.Name = "repCustomerIdCombo"
        '
        'cProductId
        '
        Me.cProductId.Caption = "Product Id"
        Me.cProductId.ColumnEdit = Me.repProductIdCombo
        Me.cProductId.FieldName = "PRODUCT_ID"
        Me.cProductId.Name = "cProductId"
        Me.cProductId.OptionsColumn.AllowShowHide = False
        Me.cProductId.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.cProductId.Visible = True
        Me.cProductId.VisibleIndex = 1
        '
        'repProductIdCombo
        '
        Me.repProductIdCombo.AutoHeight = False
        Me.repProductIdCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repProductIdCombo.Name = "repProductIdCombo"
        '
        'cSellingPrice
        '
        Me.cSellingPrice.Caption = "Selling Price"
        Me.cSellingPrice.ColumnEdit = Me.repSellingPriceCalc
        Me.cSellingPrice.DisplayFormat.FormatString = "###,###,##0.00"
        Me.cSellingPrice.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.cSellingPrice.FieldName = "SELLING_PRICE"
        Me.cSellingPrice.Name = "cSellingPrice"
        Me.cSellingPrice.OptionsColumn.AllowShowHide = False
        Me.cSellingPrice.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.cSellingPrice.Visible = True
        Me.cSellingPrice.VisibleIndex = 2
        '
        'repSellingPriceCalc
        '
        Me.repSellingPriceCalc.AutoHeight = False
        Me.repSellingPriceCalc.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repSellingPriceCalc.Name = "repSellingPriceCalc"
        '
        'cStandardCost
        '
        Me.cStandardCost.Caption = "Product Cost"
        Me.cStandardCost.ColumnEdit = Me.repCostCalc
        Me.cStandardCost.DisplayFormat.FormatString = "###,###,##0.00"
        Me.cStandardCost.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.cStandardCost.FieldName = "STANDARD_COST"
        Me.cStandardCost.Name = "cStandardCost"
        Me.cStandardCost.OptionsColumn.AllowShowHide = False
        Me.cStandardCost.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.cStandardCost.Visible = True
        Me.cStandardCost.VisibleIndex = 3
        '
        'repCostCalc
        '
        Me.repCostCalc.AutoHeight = False
        Me.repCostCalc.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repCostCalc.Name = "repCostCalc"
        '
        'cEffectiveFromDate
        '
        Me.cEffectiveFromDate.Caption = "Eff From Date"
        Me.cEffectiveFromDate.ColumnEdit = Me.repDateEditorFrom
        Me.cEffectiveFromDate.FieldName = "EFFECTIVE_FROM_DATE"
        Me.cEffectiveFromDate.Name = "cEffectiveFromDate"
        Me.cEffectiveFromDate.OptionsColumn.AllowShowHide = False
        Me.cEffectiveFromDate.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.cEffectiveFromDate.Visible = True
        Me.cEffectiveFromDate.VisibleIndex = 4
        '
        'repDateEditorFrom
        '
        Me.repDateEditorFrom.AutoHeight = False
        Me.repDateEditorFrom.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditorFrom.Name = "repDateEditorFrom"
        Me.repDateEditorFrom.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'cEffectiveToDate
        '
        Me.cEffectiveToDate.Caption = "Eff To Date"
        Me.cEffectiveToDate.ColumnEdit = Me.repDateEditorTo
        Me.cEffectiveToDate.FieldName = "EFFECTIVE_TO_DATE"
        Me.cEffectiveToDate.Name = "cEffectiveToDate"
        Me.cEffectiveToDate.OptionsColumn.AllowShowHide = False
        Me.cEffectiveToDate.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedCell
        Me.cEffectiveToDate.Visible = True
        Me.cEffectiveToDate.VisibleIndex = 5
        '
        'repDateEditorTo
        '
        Me.repDateEditorTo.AutoHeight = False
        Me.repDateEditorTo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditorTo.Name = "repDateEditorTo"
        Me.repDateEditorTo.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'MessagePanel
        '
        Me.MessagePanel.BackColor = System.Drawing.Color.Transparent
        Me.MessagePanel.Controls.Add(Me.lblMessage)
        Me.MessagePanel.Location = New System.Drawing.Point(144, 123)
        Me.MessagePanel.Name = "MessagePanel"
        Me.MessagePanel.Size = New System.Drawing.Size(295, 100)
        Me.MessagePanel.TabIndex = 10
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(10)
        Me.lblMessage.Size = New System.Drawing.Size(295, 100)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ForecastPriceListManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 555)
        Me.Controls.Add(Me.MessagePanel)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ForecastPriceListManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Price List Management"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cboPriceList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repCustomerIdCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repProductIdCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repSellingPriceCalc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repCostCalc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditorFrom.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditorFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditorTo.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditorTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboPriceList As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cCustomerId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cProductId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cSellingPrice As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cStandardCost As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cEffectiveFromDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cEffectiveToDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repDateEditorFrom As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents repDateEditorTo As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents repCustomerIdCombo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents repProductIdCombo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents repSellingPriceCalc As DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
    Friend WithEvents repCostCalc As DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
    Friend WithEvents cPriceListId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents nbNew As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbSave As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbSaveAs As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbExportToExcel As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents NavBarGroup2 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbDeletePriceList As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroup3 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbAutoGenerate As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbPrint As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents MessagePanel As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As System.Windows.Forms.Label
End Class
