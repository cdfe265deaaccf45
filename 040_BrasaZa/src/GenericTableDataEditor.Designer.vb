<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenericTableDataEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenericTableDataEditor))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.llTraceToggle = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblArrow = New DevExpress.XtraEditors.LabelControl
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton
        Me.txtSearchString = New DevExpress.XtraEditors.TextEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cboGroupList = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblGroupByName = New System.Windows.Forms.Label
        Me.lblHeaderDescription = New System.Windows.Forms.Label
        Me.lblHeaderText = New System.Windows.Forms.Label
        Me.lblHeaderIcon = New System.Windows.Forms.Label
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbNew = New DevExpress.XtraNavBar.NavBarItem
        Me.nbSave = New DevExpress.XtraNavBar.NavBarItem
        Me.nbSaveAs = New DevExpress.XtraNavBar.NavBarItem
        Me.nbPrint = New DevExpress.XtraNavBar.NavBarItem
        Me.nbExportToExcel = New DevExpress.XtraNavBar.NavBarItem
        Me.nbRefresh = New DevExpress.XtraNavBar.NavBarItem
        Me.NavBarDeleteGroup = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbDeleteGroup = New DevExpress.XtraNavBar.NavBarItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.repDateEditor = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
        Me.repCalc = New DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.MessagePanel = New System.Windows.Forms.Panel
        Me.lblMessage = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.txtSearchString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.cboGroupList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditor.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MessagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.llTraceToggle)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.lblArrow)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.txtSearchString)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 621)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(901, 39)
        Me.Panel1.TabIndex = 4
        '
        'llTraceToggle
        '
        Me.llTraceToggle.AutoSize = True
        Me.llTraceToggle.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.llTraceToggle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.llTraceToggle.Location = New System.Drawing.Point(4, 21)
        Me.llTraceToggle.Name = "llTraceToggle"
        Me.llTraceToggle.Size = New System.Drawing.Size(14, 14)
        Me.llTraceToggle.TabIndex = 13
        Me.llTraceToggle.Text = "†"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(319, 14)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(54, 14)
        Me.lblStatus.TabIndex = 12
        Me.lblStatus.Text = "{Status}"
        Me.lblStatus.Visible = False
        '
        'lblArrow
        '
        Me.lblArrow.Appearance.Image = CType(resources.GetObject("lblArrow.Appearance.Image"), System.Drawing.Image)
        Me.lblArrow.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblArrow.Location = New System.Drawing.Point(286, 7)
        Me.lblArrow.Name = "lblArrow"
        Me.lblArrow.Size = New System.Drawing.Size(26, 26)
        Me.lblArrow.TabIndex = 11
        Me.lblArrow.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(241, 10)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(26, 23)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "Go"
        '
        'txtSearchString
        '
        Me.txtSearchString.Location = New System.Drawing.Point(72, 11)
        Me.txtSearchString.Name = "txtSearchString"
        Me.txtSearchString.Size = New System.Drawing.Size(166, 20)
        Me.txtSearchString.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Search:"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(725, 0)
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
        Me.Panel3.Controls.Add(Me.lblHeaderDescription)
        Me.Panel3.Controls.Add(Me.lblHeaderText)
        Me.Panel3.Controls.Add(Me.lblHeaderIcon)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(901, 49)
        Me.Panel3.TabIndex = 5
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cboGroupList)
        Me.Panel4.Controls.Add(Me.lblGroupByName)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(621, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(280, 49)
        Me.Panel4.TabIndex = 3
        '
        'cboGroupList
        '
        Me.cboGroupList.Location = New System.Drawing.Point(13, 23)
        Me.cboGroupList.Name = "cboGroupList"
        Me.cboGroupList.Properties.AppearanceDisabled.BackColor = System.Drawing.Color.White
        Me.cboGroupList.Properties.AppearanceDisabled.Options.UseBackColor = True
        Me.cboGroupList.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.cboGroupList.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.cboGroupList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboGroupList.Properties.ImmediatePopup = True
        Me.cboGroupList.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboGroupList.Size = New System.Drawing.Size(253, 20)
        Me.cboGroupList.TabIndex = 3
        '
        'lblGroupByName
        '
        Me.lblGroupByName.AutoSize = True
        Me.lblGroupByName.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblGroupByName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblGroupByName.Location = New System.Drawing.Point(10, 6)
        Me.lblGroupByName.Name = "lblGroupByName"
        Me.lblGroupByName.Size = New System.Drawing.Size(107, 14)
        Me.lblGroupByName.TabIndex = 4
        Me.lblGroupByName.Text = "{lblGroupByName}"
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.ForeColor = System.Drawing.Color.Black
        Me.lblHeaderDescription.Location = New System.Drawing.Point(45, 24)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(115, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "{lblHeaderDescription}"
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(45, 6)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(95, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "{lblHeaderText}"
        '
        'lblHeaderIcon
        '
        Me.lblHeaderIcon.Image = CType(resources.GetObject("lblHeaderIcon.Image"), System.Drawing.Image)
        Me.lblHeaderIcon.Location = New System.Drawing.Point(6, 4)
        Me.lblHeaderIcon.Name = "lblHeaderIcon"
        Me.lblHeaderIcon.Size = New System.Drawing.Size(32, 32)
        Me.lblHeaderIcon.TabIndex = 0
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarDeleteGroup})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbNew, Me.nbSave, Me.nbSaveAs, Me.nbExportToExcel, Me.nbDeleteGroup, Me.nbPrint, Me.nbRefresh})
        Me.NavBarControl1.LargeImages = Me.ImageList1
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 49)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 102
        Me.NavBarControl1.Size = New System.Drawing.Size(91, 572)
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
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsList
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbNew), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbSave), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbSaveAs), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbPrint), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbExportToExcel), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbRefresh)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'nbNew
        '
        Me.nbNew.Caption = "New"
        Me.nbNew.LargeImageIndex = 0
        Me.nbNew.Name = "nbNew"
        '
        'nbSave
        '
        Me.nbSave.Caption = "Save"
        Me.nbSave.LargeImageIndex = 1
        Me.nbSave.Name = "nbSave"
        '
        'nbSaveAs
        '
        Me.nbSaveAs.Caption = "Save As..."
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
        'nbRefresh
        '
        Me.nbRefresh.Caption = "Refresh from Database"
        Me.nbRefresh.LargeImageIndex = 7
        Me.nbRefresh.Name = "nbRefresh"
        '
        'NavBarDeleteGroup
        '
        Me.NavBarDeleteGroup.Caption = "Delete"
        Me.NavBarDeleteGroup.Expanded = True
        Me.NavBarDeleteGroup.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarDeleteGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsList
        Me.NavBarDeleteGroup.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbDeleteGroup)})
        Me.NavBarDeleteGroup.Name = "NavBarDeleteGroup"
        '
        'nbDeleteGroup
        '
        Me.nbDeleteGroup.Caption = "Delete"
        Me.nbDeleteGroup.LargeImageIndex = 4
        Me.nbDeleteGroup.Name = "nbDeleteGroup"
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
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(91, 49)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 572)
        Me.SplitterControl1.TabIndex = 7
        Me.SplitterControl1.TabStop = False
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(96, 49)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repDateEditor, Me.repCalc})
        Me.grd.Size = New System.Drawing.Size(805, 572)
        Me.grd.TabIndex = 8
        Me.grd.UseEmbeddedNavigator = True
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
        Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        '
        'repDateEditor
        '
        Me.repDateEditor.AutoHeight = False
        Me.repDateEditor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditor.Name = "repDateEditor"
        Me.repDateEditor.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'repCalc
        '
        Me.repCalc.AutoHeight = False
        Me.repCalc.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repCalc.Name = "repCalc"
        '
        'MessagePanel
        '
        Me.MessagePanel.BackColor = System.Drawing.Color.Transparent
        Me.MessagePanel.Controls.Add(Me.lblMessage)
        Me.MessagePanel.Location = New System.Drawing.Point(138, 129)
        Me.MessagePanel.Name = "MessagePanel"
        Me.MessagePanel.Size = New System.Drawing.Size(295, 100)
        Me.MessagePanel.TabIndex = 9
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.White
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(10)
        Me.lblMessage.Size = New System.Drawing.Size(295, 100)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GenericTableDataEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 660)
        Me.Controls.Add(Me.MessagePanel)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GenericTableDataEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Table Editor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtSearchString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cboGroupList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditor.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repCalc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MessagePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderDescription As System.Windows.Forms.Label
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents lblHeaderIcon As System.Windows.Forms.Label
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblGroupByName As System.Windows.Forms.Label
    Friend WithEvents cboGroupList As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents repDateEditor As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents repCalc As DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
    Friend WithEvents nbNew As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbSave As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbSaveAs As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbExportToExcel As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents NavBarDeleteGroup As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbDeleteGroup As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbPrint As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents btnSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSearchString As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MessagePanel As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblArrow As DevExpress.XtraEditors.LabelControl
    Friend WithEvents nbRefresh As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents llTraceToggle As System.Windows.Forms.Label

End Class
