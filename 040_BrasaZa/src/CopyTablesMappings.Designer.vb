<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyTablesMappings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopyTablesMappings))
        Me.nbSave = New DevExpress.XtraNavBar.NavBarItem
        Me.nbExportToExcel = New DevExpress.XtraNavBar.NavBarItem
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.repDateEditor = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
        Me.repCalc = New DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
        Me.MessagePanel = New System.Windows.Forms.Panel
        Me.lblMessage = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.nbNew = New DevExpress.XtraNavBar.NavBarItem
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbRevertToFactorySettings = New DevExpress.XtraNavBar.NavBarItem
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblHeaderDescription = New System.Windows.Forms.Label
        Me.lblHeaderText = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.nbCopyDb = New DevExpress.XtraNavBar.NavBarItem
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditor.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MessagePanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nbSave
        '
        Me.nbSave.Caption = "Save"
        Me.nbSave.Hint = "Save the current data"
        Me.nbSave.LargeImageIndex = 1
        Me.nbSave.Name = "nbSave"
        '
        'nbExportToExcel
        '
        Me.nbExportToExcel.Caption = "Export to Excel"
        Me.nbExportToExcel.Hint = "Export the grid data to Excel™"
        Me.nbExportToExcel.LargeImageIndex = 3
        Me.nbExportToExcel.Name = "nbExportToExcel"
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(91, 49)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repDateEditor, Me.repCalc})
        Me.grd.Size = New System.Drawing.Size(810, 487)
        Me.grd.TabIndex = 14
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
        Me.repDateEditor.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.MessagePanel.TabIndex = 15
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
        Me.ImageList1.Images.SetKeyName(7, "BlueDatabase32.gif")
        Me.ImageList1.Images.SetKeyName(8, "BlueDatabaseCopyDb32.gif")
        '
        'nbNew
        '
        Me.nbNew.Caption = "Add New Database"
        Me.nbNew.Hint = "Add a new database definition"
        Me.nbNew.LargeImageIndex = 7
        Me.nbNew.Name = "nbNew"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(91, 536)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(810, 39)
        Me.Panel1.TabIndex = 10
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(634, 0)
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
        'NavBarGroup1
        '
        Me.NavBarGroup1.Appearance.Options.UseTextOptions = True
        Me.NavBarGroup1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.NavBarGroup1.Caption = "Manage"
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbSave), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbExportToExcel), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbNew), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbCopyDb), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbRevertToFactorySettings)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'nbRevertToFactorySettings
        '
        Me.nbRevertToFactorySettings.Caption = "Revert to Factory Settings"
        Me.nbRevertToFactorySettings.Hint = "Revert to the original Factory Settings"
        Me.nbRevertToFactorySettings.LargeImageIndex = 5
        Me.nbRevertToFactorySettings.Name = "nbRevertToFactorySettings"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblHeaderDescription)
        Me.Panel3.Controls.Add(Me.lblHeaderText)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(91, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(810, 49)
        Me.Panel3.TabIndex = 11
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.Location = New System.Drawing.Point(45, 24)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(592, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "This dialog is used to manage the mapping definitions for different data types be" & _
            "tween the different supported databases"
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(45, 6)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(149, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "Data Type Mapping Editor"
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
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbNew, Me.nbSave, Me.nbExportToExcel, Me.nbRevertToFactorySettings, Me.nbCopyDb})
        Me.NavBarControl1.LargeImages = Me.ImageList1
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 102
        Me.NavBarControl1.Size = New System.Drawing.Size(91, 575)
        Me.NavBarControl1.TabIndex = 12
        Me.NavBarControl1.Text = "NavBarControl1"
        '
        'nbCopyDb
        '
        Me.nbCopyDb.Caption = "Copy Database"
        Me.nbCopyDb.Hint = "Copy an existing database to a new database definition"
        Me.nbCopyDb.LargeImageIndex = 8
        Me.nbCopyDb.Name = "nbCopyDb"
        '
        'CopyTablesMappings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 575)
        Me.Controls.Add(Me.MessagePanel)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CopyTablesMappings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Type Mapping Editor"
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditor.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repCalc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MessagePanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nbSave As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbExportToExcel As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents repDateEditor As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents repCalc As DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
    Friend WithEvents MessagePanel As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents nbNew As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderDescription As System.Windows.Forms.Label
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents nbRevertToFactorySettings As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbCopyDb As DevExpress.XtraNavBar.NavBarItem
End Class
