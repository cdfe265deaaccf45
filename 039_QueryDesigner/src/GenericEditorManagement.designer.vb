<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenericEditorManagement
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenericEditorManagement))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SysAdminNavBar = New DevExpress.XtraNavBar.NavBarControl
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbNew = New DevExpress.XtraNavBar.NavBarItem
        Me.nbEdit = New DevExpress.XtraNavBar.NavBarItem
        Me.nbRefreshGrid = New DevExpress.XtraNavBar.NavBarItem
        Me.nbPrint = New DevExpress.XtraNavBar.NavBarItem
        Me.nbExportToExcel = New DevExpress.XtraNavBar.NavBarItem
        Me.NavBarDeleteGroup = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbDeleteGroup = New DevExpress.XtraNavBar.NavBarItem
        Me.nbSave = New DevExpress.XtraNavBar.NavBarItem
        Me.nbSaveAs = New DevExpress.XtraNavBar.NavBarItem
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenEditor = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLine1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRefreshGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLine2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLine3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuLine4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcImage = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repImage = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        Me.gcEditorName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcDescription = New DevExpress.XtraGrid.Columns.GridColumn
        Me.repDescription = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
        Me.gcGroupName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcLocation = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcEditorID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridImages = New System.Windows.Forms.ImageList(Me.components)
        Me.siVersion = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.SysAdminNavBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1107, 57)
        Me.Panel1.TabIndex = 30
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(1041, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(66, 57)
        Me.Panel2.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(18, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        Me.Label2.TabIndex = 5
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(64, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(500, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Editors allow you to manage important data in the system.  Double-click an Editor " & _
            "to work with its data."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(62, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 17)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "ValtaTec Editors"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 48)
        Me.Label1.TabIndex = 0
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(115, 57)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 655)
        Me.SplitterControl1.TabIndex = 33
        Me.SplitterControl1.TabStop = False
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
        Me.ImageList1.Images.SetKeyName(7, "refresh_32.gif")
        '
        'SysAdminNavBar
        '
        Me.SysAdminNavBar.ActiveGroup = Me.NavBarGroup1
        Me.SysAdminNavBar.ContentButtonHint = Nothing
        Me.SysAdminNavBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.SysAdminNavBar.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1, Me.NavBarDeleteGroup})
        Me.SysAdminNavBar.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbNew, Me.nbSave, Me.nbSaveAs, Me.nbExportToExcel, Me.nbDeleteGroup, Me.nbPrint, Me.nbEdit, Me.nbRefreshGrid})
        Me.SysAdminNavBar.LargeImages = Me.ImageList1
        Me.SysAdminNavBar.Location = New System.Drawing.Point(0, 57)
        Me.SysAdminNavBar.Name = "SysAdminNavBar"
        Me.SysAdminNavBar.OptionsNavPane.ExpandedWidth = 102
        Me.SysAdminNavBar.Size = New System.Drawing.Size(115, 655)
        Me.SysAdminNavBar.TabIndex = 32
        Me.SysAdminNavBar.Text = "NavBarControl1"
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Appearance.Options.UseTextOptions = True
        Me.NavBarGroup1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.NavBarGroup1.Caption = "Manage"
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupCaptionUseImage = DevExpress.XtraNavBar.NavBarImage.Large
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsList
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbNew), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbEdit), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbRefreshGrid), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbPrint), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbExportToExcel)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'nbNew
        '
        Me.nbNew.Caption = "New"
        Me.nbNew.LargeImageIndex = 0
        Me.nbNew.Name = "nbNew"
        '
        'nbEdit
        '
        Me.nbEdit.Caption = "Edit"
        Me.nbEdit.LargeImageIndex = 5
        Me.nbEdit.Name = "nbEdit"
        '
        'nbRefreshGrid
        '
        Me.nbRefreshGrid.Caption = "Refresh ->"
        Me.nbRefreshGrid.LargeImageIndex = 7
        Me.nbRefreshGrid.Name = "nbRefreshGrid"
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
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.siVersion)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 712)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1107, 36)
        Me.Panel3.TabIndex = 31
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(120, 57)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repImage, Me.repDescription})
        Me.grd.Size = New System.Drawing.Size(987, 655)
        Me.grd.TabIndex = 34
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenEditor, Me.MenuLine1, Me.mnuRefreshGrid, Me.MenuLine2, Me.mnuNew, Me.mnuEdit, Me.MenuLine3, Me.mnuPrint, Me.mnuExportToExcel, Me.MenuLine4, Me.mnuDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(254, 182)
        '
        'mnuOpenEditor
        '
        Me.mnuOpenEditor.Name = "mnuOpenEditor"
        Me.mnuOpenEditor.Size = New System.Drawing.Size(253, 22)
        Me.mnuOpenEditor.Text = "Open this Editor"
        '
        'MenuLine1
        '
        Me.MenuLine1.Name = "MenuLine1"
        Me.MenuLine1.Size = New System.Drawing.Size(250, 6)
        '
        'mnuRefreshGrid
        '
        Me.mnuRefreshGrid.Name = "mnuRefreshGrid"
        Me.mnuRefreshGrid.Size = New System.Drawing.Size(253, 22)
        Me.mnuRefreshGrid.Text = "Refresh"
        '
        'MenuLine2
        '
        Me.MenuLine2.Name = "MenuLine2"
        Me.MenuLine2.Size = New System.Drawing.Size(250, 6)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(253, 22)
        Me.mnuNew.Text = "Create a New Editor"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(253, 22)
        Me.mnuEdit.Text = "Edit this Editor configuration"
        '
        'MenuLine3
        '
        Me.MenuLine3.Name = "MenuLine3"
        Me.MenuLine3.Size = New System.Drawing.Size(250, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(253, 22)
        Me.mnuPrint.Text = "Print"
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(253, 22)
        Me.mnuExportToExcel.Text = "Export to Excel"
        '
        'MenuLine4
        '
        Me.MenuLine4.Name = "MenuLine4"
        Me.MenuLine4.Size = New System.Drawing.Size(250, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(253, 22)
        Me.mnuDelete.Text = "Delete this Editor from the System"
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcImage, Me.gcEditorName, Me.gcDescription, Me.gcGroupName, Me.gcLocation, Me.gcEditorID})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.GroupCount = 1
        Me.GridView1.GroupFormat = "{1}"
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AutoExpandAllGroups = True
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowColumnResizing = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView1.OptionsCustomization.AllowRowSizing = True
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GridView1.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.GridView1.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.RowAutoHeight = True
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowVertLines = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcGroupName, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcEditorName, DevExpress.Data.ColumnSortOrder.Descending)})
        '
        'gcImage
        '
        Me.gcImage.Caption = " "
        Me.gcImage.ColumnEdit = Me.repImage
        Me.gcImage.FieldName = "IMAGEICON"
        Me.gcImage.Name = "gcImage"
        Me.gcImage.Visible = True
        Me.gcImage.VisibleIndex = 0
        Me.gcImage.Width = 58
        '
        'repImage
        '
        Me.repImage.Name = "repImage"
        '
        'gcEditorName
        '
        Me.gcEditorName.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcEditorName.AppearanceCell.Options.UseFont = True
        Me.gcEditorName.Caption = "Name"
        Me.gcEditorName.FieldName = "EDITOR_NAME"
        Me.gcEditorName.Name = "gcEditorName"
        Me.gcEditorName.Visible = True
        Me.gcEditorName.VisibleIndex = 1
        Me.gcEditorName.Width = 250
        '
        'gcDescription
        '
        Me.gcDescription.Caption = "Description"
        Me.gcDescription.ColumnEdit = Me.repDescription
        Me.gcDescription.FieldName = "DESCRIPTION"
        Me.gcDescription.Name = "gcDescription"
        Me.gcDescription.Visible = True
        Me.gcDescription.VisibleIndex = 2
        Me.gcDescription.Width = 500
        '
        'repDescription
        '
        Me.repDescription.Name = "repDescription"
        '
        'gcGroupName
        '
        Me.gcGroupName.Caption = "Group"
        Me.gcGroupName.FieldName = "GROUP_NAME"
        Me.gcGroupName.Name = "gcGroupName"
        Me.gcGroupName.Visible = True
        Me.gcGroupName.VisibleIndex = 3
        '
        'gcLocation
        '
        Me.gcLocation.Caption = "Location"
        Me.gcLocation.FieldName = "LOCATION"
        Me.gcLocation.Name = "gcLocation"
        '
        'gcEditorID
        '
        Me.gcEditorID.Caption = "ID"
        Me.gcEditorID.FieldName = "EDITOR_ID"
        Me.gcEditorID.Name = "gcEditorID"
        '
        'GridImages
        '
        Me.GridImages.ImageStream = CType(resources.GetObject("GridImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.GridImages.TransparentColor = System.Drawing.Color.Transparent
        Me.GridImages.Images.SetKeyName(0, "EditorIcon32b.gif")
        '
        'siVersion
        '
        Me.siVersion.AutoSize = True
        Me.siVersion.Location = New System.Drawing.Point(12, 14)
        Me.siVersion.Name = "siVersion"
        Me.siVersion.Size = New System.Drawing.Size(48, 13)
        Me.siVersion.TabIndex = 0
        Me.siVersion.Text = "Version: "
        '
        'GenericEditorManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 748)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.SysAdminNavBar)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GenericEditorManagement"
        Me.Text = "ValtaTec Editors"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.SysAdminNavBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SysAdminNavBar As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbNew As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbPrint As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbExportToExcel As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarDeleteGroup As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbDeleteGroup As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbSave As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents nbSaveAs As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents nbEdit As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents gcImage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcEditorName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcGroupName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repImage As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents repDescription As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents gcLocation As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcEditorID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridImages As System.Windows.Forms.ImageList
    Friend WithEvents nbRefreshGrid As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpenEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLine1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLine2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRefreshGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLine3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLine4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents siVersion As System.Windows.Forms.Label
End Class
