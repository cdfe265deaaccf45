Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraTabbedMdi

Partial Class BlueSkyOpenSaveForm
    Inherits XtraForm


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlueSkyOpenSaveForm))
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.btnShare = New DevExpress.XtraEditors.SimpleButton
        Me.btnNewFolder = New DevExpress.XtraEditors.SimpleButton
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton
        Me.btnFolderUp = New DevExpress.XtraEditors.SimpleButton
        Me.btnGetFolders = New DevExpress.XtraEditors.SimpleButton
        Me.lblDirectoryName = New DevExpress.XtraEditors.LabelControl
        Me.lblLookIn = New DevExpress.XtraEditors.LabelControl
        Me.lblArrow = New DevExpress.XtraEditors.LabelControl
        Me.LoadingCircle = New RSIUIControls.LoadingCircle
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblUserId = New System.Windows.Forms.Label
        Me.lblServerMsg1 = New DevExpress.XtraEditors.LabelControl
        Me.PopupMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RolesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearCacheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Sep2ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ShareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddToFavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Sep1ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVersioning = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCreateNewVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVersionControlDialog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVersioningSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlFileInfo = New System.Windows.Forms.Panel
        Me.lblUserId2 = New System.Windows.Forms.Label
        Me.lblServerMsg2 = New DevExpress.XtraEditors.LabelControl
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.lblCurrentPath = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.pnlAreaSelection = New System.Windows.Forms.Panel
        Me.btnMSOfficeQueries = New DevExpress.XtraEditors.SimpleButton
        Me.btnOlapReports = New DevExpress.XtraEditors.SimpleButton
        Me.btnUploadedFiles = New DevExpress.XtraEditors.SimpleButton
        Me.btnPerformanceBookReports = New DevExpress.XtraEditors.SimpleButton
        Me.btnPerformanceBooks = New DevExpress.XtraEditors.SimpleButton
        Me.btnQueries = New DevExpress.XtraEditors.SimpleButton
        Me.btnWorlds = New DevExpress.XtraEditors.SimpleButton
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.DirTree = New DevExpress.XtraTreeList.TreeList
        Me.cFolders = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TreeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewFolderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gcImgIndex = New DevExpress.XtraGrid.Columns.GridColumn
        Me.imgEdit = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
        Me.gcName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcLastUpdated = New DevExpress.XtraGrid.Columns.GridColumn
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Tabs = New DevExpress.XtraTab.XtraTabControl
        Me.ObjectsTab = New DevExpress.XtraTab.XtraTabPage
        Me.SharedTab = New DevExpress.XtraTab.XtraTabPage
        Me.FilesTree = New DevExpress.XtraTreeList.TreeList
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.cKeyValue = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.mnuSharedReportsTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSharedClearCache = New System.Windows.Forms.ToolStripMenuItem
        Me.WorkbookImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ExcelAddInDatasetImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.bw = New System.ComponentModel.BackgroundWorker
        Me.pnlHeader.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PopupMenu.SuspendLayout()
        Me.pnlFileInfo.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAreaSelection.SuspendLayout()
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeMenu.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabs.SuspendLayout()
        Me.ObjectsTab.SuspendLayout()
        Me.SharedTab.SuspendLayout()
        CType(Me.FilesTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSharedReportsTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.btnShare)
        Me.pnlHeader.Controls.Add(Me.btnNewFolder)
        Me.pnlHeader.Controls.Add(Me.btnDelete)
        Me.pnlHeader.Controls.Add(Me.btnFolderUp)
        Me.pnlHeader.Controls.Add(Me.btnGetFolders)
        Me.pnlHeader.Controls.Add(Me.lblDirectoryName)
        Me.pnlHeader.Controls.Add(Me.lblLookIn)
        Me.pnlHeader.Controls.Add(Me.lblArrow)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(689, 35)
        Me.pnlHeader.TabIndex = 0
        '
        'btnShare
        '
        Me.btnShare.Image = CType(resources.GetObject("btnShare.Image"), System.Drawing.Image)
        Me.btnShare.Location = New System.Drawing.Point(474, 7)
        Me.btnShare.Name = "btnShare"
        Me.btnShare.Size = New System.Drawing.Size(24, 22)
        Me.btnShare.TabIndex = 11
        Me.btnShare.ToolTip = "Share the selected object"
        Me.btnShare.Visible = False
        '
        'btnNewFolder
        '
        Me.btnNewFolder.Image = CType(resources.GetObject("btnNewFolder.Image"), System.Drawing.Image)
        Me.btnNewFolder.Location = New System.Drawing.Point(385, 7)
        Me.btnNewFolder.Name = "btnNewFolder"
        Me.btnNewFolder.Size = New System.Drawing.Size(24, 22)
        Me.btnNewFolder.TabIndex = 9
        Me.btnNewFolder.ToolTip = "New Folder"
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(430, 7)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(24, 22)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.ToolTip = "Delete selected object"
        '
        'btnFolderUp
        '
        Me.btnFolderUp.Image = CType(resources.GetObject("btnFolderUp.Image"), System.Drawing.Image)
        Me.btnFolderUp.Location = New System.Drawing.Point(355, 7)
        Me.btnFolderUp.Name = "btnFolderUp"
        Me.btnFolderUp.Size = New System.Drawing.Size(24, 22)
        Me.btnFolderUp.TabIndex = 4
        Me.btnFolderUp.ToolTip = "Up one level"
        '
        'btnGetFolders
        '
        Me.btnGetFolders.Location = New System.Drawing.Point(316, 8)
        Me.btnGetFolders.Name = "btnGetFolders"
        Me.btnGetFolders.Size = New System.Drawing.Size(24, 20)
        Me.btnGetFolders.TabIndex = 2
        Me.btnGetFolders.Text = "..."
        '
        'lblDirectoryName
        '
        Me.lblDirectoryName.Appearance.BackColor = System.Drawing.Color.White
        Me.lblDirectoryName.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblDirectoryName.Appearance.Image = CType(resources.GetObject("lblDirectoryName.Appearance.Image"), System.Drawing.Image)
        Me.lblDirectoryName.AutoEllipsis = True
        Me.lblDirectoryName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblDirectoryName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblDirectoryName.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblDirectoryName.Location = New System.Drawing.Point(79, 8)
        Me.lblDirectoryName.Name = "lblDirectoryName"
        Me.lblDirectoryName.Size = New System.Drawing.Size(237, 20)
        Me.lblDirectoryName.TabIndex = 1
        Me.lblDirectoryName.Text = "<root>"
        '
        'lblLookIn
        '
        Me.lblLookIn.Location = New System.Drawing.Point(36, 11)
        Me.lblLookIn.Name = "lblLookIn"
        Me.lblLookIn.Size = New System.Drawing.Size(37, 13)
        Me.lblLookIn.TabIndex = 0
        Me.lblLookIn.Text = "Look in:"
        '
        'lblArrow
        '
        Me.lblArrow.Appearance.Image = CType(resources.GetObject("lblArrow.Appearance.Image"), System.Drawing.Image)
        Me.lblArrow.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblArrow.Location = New System.Drawing.Point(2, 5)
        Me.lblArrow.Name = "lblArrow"
        Me.lblArrow.Size = New System.Drawing.Size(24, 24)
        Me.lblArrow.TabIndex = 10
        Me.lblArrow.Visible = False
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.BackColor = System.Drawing.Color.White
        Me.LoadingCircle.Color = System.Drawing.Color.DarkGray
        Me.LoadingCircle.InnerCircleRadius = 8
        Me.LoadingCircle.Location = New System.Drawing.Point(237, 141)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 10
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(33, 31)
        Me.LoadingCircle.SpokeThickness = 4
        Me.LoadingCircle.TabIndex = 4
        Me.LoadingCircle.Visible = False
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.Panel1)
        Me.pnlFooter.Controls.Add(Me.lblServerMsg1)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 489)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(689, 22)
        Me.pnlFooter.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblUserId)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(583, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(106, 22)
        Me.Panel1.TabIndex = 5
        '
        'lblUserId
        '
        Me.lblUserId.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblUserId.ForeColor = System.Drawing.Color.Gray
        Me.lblUserId.Location = New System.Drawing.Point(58, 0)
        Me.lblUserId.Name = "lblUserId"
        Me.lblUserId.Size = New System.Drawing.Size(48, 22)
        Me.lblUserId.TabIndex = 0
        Me.lblUserId.Text = "[ ]"
        Me.lblUserId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServerMsg1
        '
        Me.lblServerMsg1.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.lblServerMsg1.Location = New System.Drawing.Point(9, 5)
        Me.lblServerMsg1.Name = "lblServerMsg1"
        Me.lblServerMsg1.Size = New System.Drawing.Size(60, 13)
        Me.lblServerMsg1.TabIndex = 4
        Me.lblServerMsg1.Text = "Last Access:"
        '
        'PopupMenu
        '
        Me.PopupMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.NewFolderToolStripMenuItem, Me.RolesToolStripMenuItem, Me.ClearCacheToolStripMenuItem, Me.Sep2ToolStripMenuItem, Me.ShareToolStripMenuItem, Me.AddToFavoritesToolStripMenuItem, Me.Sep1ToolStripMenuItem, Me.mnuVersioning, Me.mnuVersioningSeparator, Me.DeleteToolStripMenuItem})
        Me.PopupMenu.Name = "PopupMenu"
        Me.PopupMenu.Size = New System.Drawing.Size(196, 198)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'NewFolderToolStripMenuItem
        '
        Me.NewFolderToolStripMenuItem.Name = "NewFolderToolStripMenuItem"
        Me.NewFolderToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.NewFolderToolStripMenuItem.Text = "New Folder"
        '
        'RolesToolStripMenuItem
        '
        Me.RolesToolStripMenuItem.Name = "RolesToolStripMenuItem"
        Me.RolesToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.RolesToolStripMenuItem.Text = "Roles"
        '
        'ClearCacheToolStripMenuItem
        '
        Me.ClearCacheToolStripMenuItem.Name = "ClearCacheToolStripMenuItem"
        Me.ClearCacheToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ClearCacheToolStripMenuItem.Text = "Clear Local Data Cache"
        '
        'Sep2ToolStripMenuItem
        '
        Me.Sep2ToolStripMenuItem.Name = "Sep2ToolStripMenuItem"
        Me.Sep2ToolStripMenuItem.Size = New System.Drawing.Size(192, 6)
        '
        'ShareToolStripMenuItem
        '
        Me.ShareToolStripMenuItem.Name = "ShareToolStripMenuItem"
        Me.ShareToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShareToolStripMenuItem.Text = "Share!"
        '
        'AddToFavoritesToolStripMenuItem
        '
        Me.AddToFavoritesToolStripMenuItem.Name = "AddToFavoritesToolStripMenuItem"
        Me.AddToFavoritesToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.AddToFavoritesToolStripMenuItem.Text = "Add to Favorites"
        '
        'Sep1ToolStripMenuItem
        '
        Me.Sep1ToolStripMenuItem.Name = "Sep1ToolStripMenuItem"
        Me.Sep1ToolStripMenuItem.Size = New System.Drawing.Size(192, 6)
        '
        'mnuVersioning
        '
        Me.mnuVersioning.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateNewVersion, Me.ToolStripMenuItem3, Me.mnuVersionControlDialog})
        Me.mnuVersioning.Name = "mnuVersioning"
        Me.mnuVersioning.Size = New System.Drawing.Size(195, 22)
        Me.mnuVersioning.Text = "Versioning"
        '
        'mnuCreateNewVersion
        '
        Me.mnuCreateNewVersion.Name = "mnuCreateNewVersion"
        Me.mnuCreateNewVersion.Size = New System.Drawing.Size(272, 22)
        Me.mnuCreateNewVersion.Text = "Quick Create a New Version Snapshot"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(269, 6)
        '
        'mnuVersionControlDialog
        '
        Me.mnuVersionControlDialog.Name = "mnuVersionControlDialog"
        Me.mnuVersionControlDialog.Size = New System.Drawing.Size(272, 22)
        Me.mnuVersionControlDialog.Text = "Version Control Management"
        '
        'mnuVersioningSeparator
        '
        Me.mnuVersioningSeparator.Name = "mnuVersioningSeparator"
        Me.mnuVersioningSeparator.Size = New System.Drawing.Size(192, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "TreeFolderClosed32.gif")
        Me.ImageList32.Images.SetKeyName(1, "TreeFolderOpen32.gif")
        Me.ImageList32.Images.SetKeyName(2, "WorldIcon32.gif")
        Me.ImageList32.Images.SetKeyName(3, "QueryIcon32.gif")
        Me.ImageList32.Images.SetKeyName(4, "PerformanceBook32.gif")
        Me.ImageList32.Images.SetKeyName(5, "PerformanceBookReport32c.gif")
        Me.ImageList32.Images.SetKeyName(6, "OlapReportIcon32.gif")
        Me.ImageList32.Images.SetKeyName(7, "DefaultFileType32.gif")
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.ImageList16.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.ImageList16.Images.SetKeyName(2, "WorldIcon16.gif")
        Me.ImageList16.Images.SetKeyName(3, "QueryIcon16.gif")
        Me.ImageList16.Images.SetKeyName(4, "PerformanceBook16.gif")
        Me.ImageList16.Images.SetKeyName(5, "PerformanceBookReport16.gif")
        Me.ImageList16.Images.SetKeyName(6, "OlapReportIcon16.gif")
        Me.ImageList16.Images.SetKeyName(7, "DefaultFileType16.gif")
        Me.ImageList16.Images.SetKeyName(8, "ExcelAddInDatasetIcon16.gif")
        '
        'pnlFileInfo
        '
        Me.pnlFileInfo.Controls.Add(Me.lblUserId2)
        Me.pnlFileInfo.Controls.Add(Me.lblServerMsg2)
        Me.pnlFileInfo.Controls.Add(Me.Panel4)
        Me.pnlFileInfo.Controls.Add(Me.txtFileName)
        Me.pnlFileInfo.Controls.Add(Me.LabelControl2)
        Me.pnlFileInfo.Controls.Add(Me.lblCurrentPath)
        Me.pnlFileInfo.Controls.Add(Me.LabelControl1)
        Me.pnlFileInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFileInfo.Location = New System.Drawing.Point(127, 419)
        Me.pnlFileInfo.Name = "pnlFileInfo"
        Me.pnlFileInfo.Size = New System.Drawing.Size(562, 70)
        Me.pnlFileInfo.TabIndex = 10
        '
        'lblUserId2
        '
        Me.lblUserId2.ForeColor = System.Drawing.Color.Gray
        Me.lblUserId2.Location = New System.Drawing.Point(343, 41)
        Me.lblUserId2.Name = "lblUserId2"
        Me.lblUserId2.Size = New System.Drawing.Size(48, 22)
        Me.lblUserId2.TabIndex = 8
        Me.lblUserId2.Text = "[ ]"
        Me.lblUserId2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServerMsg2
        '
        Me.lblServerMsg2.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.lblServerMsg2.Location = New System.Drawing.Point(6, 50)
        Me.lblServerMsg2.Name = "lblServerMsg2"
        Me.lblServerMsg2.Size = New System.Drawing.Size(60, 13)
        Me.lblServerMsg2.TabIndex = 5
        Me.lblServerMsg2.Text = "Last Access:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(456, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(106, 70)
        Me.Panel4.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(14, 34)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(14, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Open"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(79, 13)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(307, 20)
        Me.txtFileName.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(6, 13)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "File name:"
        '
        'lblCurrentPath
        '
        Me.lblCurrentPath.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCurrentPath.Location = New System.Drawing.Point(82, 34)
        Me.lblCurrentPath.Name = "lblCurrentPath"
        Me.lblCurrentPath.Size = New System.Drawing.Size(12, 13)
        Me.lblCurrentPath.TabIndex = 7
        Me.lblCurrentPath.Text = "..."
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.LabelControl1.Location = New System.Drawing.Point(5, 34)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "Current Path:"
        '
        'pnlAreaSelection
        '
        Me.pnlAreaSelection.Controls.Add(Me.btnMSOfficeQueries)
        Me.pnlAreaSelection.Controls.Add(Me.btnOlapReports)
        Me.pnlAreaSelection.Controls.Add(Me.btnUploadedFiles)
        Me.pnlAreaSelection.Controls.Add(Me.btnPerformanceBookReports)
        Me.pnlAreaSelection.Controls.Add(Me.btnPerformanceBooks)
        Me.pnlAreaSelection.Controls.Add(Me.btnQueries)
        Me.pnlAreaSelection.Controls.Add(Me.btnWorlds)
        Me.pnlAreaSelection.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAreaSelection.Location = New System.Drawing.Point(48, 35)
        Me.pnlAreaSelection.Name = "pnlAreaSelection"
        Me.pnlAreaSelection.Size = New System.Drawing.Size(79, 454)
        Me.pnlAreaSelection.TabIndex = 9
        '
        'btnMSOfficeQueries
        '
        Me.btnMSOfficeQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnMSOfficeQueries.Image = CType(resources.GetObject("btnMSOfficeQueries.Image"), System.Drawing.Image)
        Me.btnMSOfficeQueries.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnMSOfficeQueries.Location = New System.Drawing.Point(12, 375)
        Me.btnMSOfficeQueries.Name = "btnMSOfficeQueries"
        Me.btnMSOfficeQueries.Size = New System.Drawing.Size(53, 53)
        Me.btnMSOfficeQueries.TabIndex = 6
        Me.btnMSOfficeQueries.ToolTip = "Switch to the MS Office Queries view"
        '
        'btnOlapReports
        '
        Me.btnOlapReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnOlapReports.Image = CType(resources.GetObject("btnOlapReports.Image"), System.Drawing.Image)
        Me.btnOlapReports.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOlapReports.Location = New System.Drawing.Point(12, 132)
        Me.btnOlapReports.Name = "btnOlapReports"
        Me.btnOlapReports.Size = New System.Drawing.Size(53, 53)
        Me.btnOlapReports.TabIndex = 5
        Me.btnOlapReports.ToolTip = "Switch to the BlueSky Workbooks view"
        '
        'btnUploadedFiles
        '
        Me.btnUploadedFiles.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnUploadedFiles.Image = CType(resources.GetObject("btnUploadedFiles.Image"), System.Drawing.Image)
        Me.btnUploadedFiles.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnUploadedFiles.Location = New System.Drawing.Point(12, 313)
        Me.btnUploadedFiles.Name = "btnUploadedFiles"
        Me.btnUploadedFiles.Size = New System.Drawing.Size(53, 53)
        Me.btnUploadedFiles.TabIndex = 4
        Me.btnUploadedFiles.ToolTip = "Switch to the Uploaded Files view"
        '
        'btnPerformanceBookReports
        '
        Me.btnPerformanceBookReports.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnPerformanceBookReports.Image = CType(resources.GetObject("btnPerformanceBookReports.Image"), System.Drawing.Image)
        Me.btnPerformanceBookReports.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPerformanceBookReports.Location = New System.Drawing.Point(12, 251)
        Me.btnPerformanceBookReports.Name = "btnPerformanceBookReports"
        Me.btnPerformanceBookReports.Size = New System.Drawing.Size(53, 53)
        Me.btnPerformanceBookReports.TabIndex = 3
        Me.btnPerformanceBookReports.ToolTip = "Switch to the Performance Book Reports view"
        '
        'btnPerformanceBooks
        '
        Me.btnPerformanceBooks.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnPerformanceBooks.Image = CType(resources.GetObject("btnPerformanceBooks.Image"), System.Drawing.Image)
        Me.btnPerformanceBooks.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPerformanceBooks.Location = New System.Drawing.Point(12, 192)
        Me.btnPerformanceBooks.Name = "btnPerformanceBooks"
        Me.btnPerformanceBooks.Size = New System.Drawing.Size(53, 53)
        Me.btnPerformanceBooks.TabIndex = 2
        Me.btnPerformanceBooks.ToolTip = "Switch to the Performance Books view"
        '
        'btnQueries
        '
        Me.btnQueries.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnQueries.Image = CType(resources.GetObject("btnQueries.Image"), System.Drawing.Image)
        Me.btnQueries.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnQueries.Location = New System.Drawing.Point(12, 72)
        Me.btnQueries.Name = "btnQueries"
        Me.btnQueries.Size = New System.Drawing.Size(53, 53)
        Me.btnQueries.TabIndex = 1
        Me.btnQueries.ToolTip = "Switch to the Queries view"
        '
        'btnWorlds
        '
        Me.btnWorlds.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.btnWorlds.Image = CType(resources.GetObject("btnWorlds.Image"), System.Drawing.Image)
        Me.btnWorlds.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnWorlds.Location = New System.Drawing.Point(12, 12)
        Me.btnWorlds.Name = "btnWorlds"
        Me.btnWorlds.Size = New System.Drawing.Size(53, 53)
        Me.btnWorlds.TabIndex = 0
        Me.btnWorlds.ToolTip = "Switch to the Worlds view"
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(43, 35)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 454)
        Me.SplitterControl1.TabIndex = 8
        Me.SplitterControl1.TabStop = False
        '
        'DirTree
        '
        Me.DirTree.AllowDrop = True
        Me.DirTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cFolders})
        Me.DirTree.ContextMenuStrip = Me.TreeMenu
        Me.DirTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.DirTree.Location = New System.Drawing.Point(0, 35)
        Me.DirTree.Name = "DirTree"
        Me.DirTree.OptionsBehavior.Editable = False
        Me.DirTree.OptionsBehavior.ImmediateEditor = False
        Me.DirTree.OptionsMenu.EnableColumnMenu = False
        Me.DirTree.OptionsMenu.EnableFooterMenu = False
        Me.DirTree.OptionsSelection.InvertSelection = True
        Me.DirTree.OptionsView.ShowHorzLines = False
        Me.DirTree.OptionsView.ShowIndicator = False
        Me.DirTree.OptionsView.ShowVertLines = False
        Me.DirTree.Size = New System.Drawing.Size(43, 454)
        Me.DirTree.StateImageList = Me.ImageList16
        Me.DirTree.TabIndex = 7
        '
        'cFolders
        '
        Me.cFolders.Caption = "Folders"
        Me.cFolders.FieldName = "Folders"
        Me.cFolders.MinWidth = 43
        Me.cFolders.Name = "cFolders"
        Me.cFolders.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.cFolders.Visible = True
        Me.cFolders.VisibleIndex = 0
        '
        'TreeMenu
        '
        Me.TreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFolderToolStripMenuItem1, Me.ToolStripMenuItem1, Me.DeleteToolStripMenuItem1})
        Me.TreeMenu.Name = "TreeMenu"
        Me.TreeMenu.Size = New System.Drawing.Size(135, 54)
        '
        'NewFolderToolStripMenuItem1
        '
        Me.NewFolderToolStripMenuItem1.Name = "NewFolderToolStripMenuItem1"
        Me.NewFolderToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.NewFolderToolStripMenuItem1.Text = "New Folder"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(131, 6)
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.PopupMenu
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(0, 0)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.imgEdit})
        Me.grd.Size = New System.Drawing.Size(556, 339)
        Me.grd.TabIndex = 11
        Me.grd.ToolTipController = Me.ToolTipController1
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.Empty.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.Empty.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.SteelBlue
        Me.GridView1.Appearance.FocusedCell.ForeColor = System.Drawing.Color.White
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedCell.Options.UseForeColor = True
        Me.GridView1.Appearance.FocusedRow.BackColor = System.Drawing.Color.SteelBlue
        Me.GridView1.Appearance.FocusedRow.ForeColor = System.Drawing.Color.White
        Me.GridView1.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GridView1.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.SteelBlue
        Me.GridView1.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.White
        Me.GridView1.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GridView1.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.GridView1.Appearance.Row.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.Row.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.Row.Options.UseBackColor = True
        Me.GridView1.Appearance.Row.Options.UseForeColor = True
        Me.GridView1.Appearance.SelectedRow.BackColor = System.Drawing.Color.SteelBlue
        Me.GridView1.Appearance.SelectedRow.ForeColor = System.Drawing.Color.White
        Me.GridView1.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.SelectedRow.Options.UseForeColor = True
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcImgIndex, Me.gcName, Me.gcType, Me.gcLastUpdated})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowVertLines = False
        '
        'gcImgIndex
        '
        Me.gcImgIndex.Caption = " "
        Me.gcImgIndex.ColumnEdit = Me.imgEdit
        Me.gcImgIndex.FieldName = "ImgIndex"
        Me.gcImgIndex.Name = "gcImgIndex"
        Me.gcImgIndex.OptionsColumn.AllowEdit = False
        Me.gcImgIndex.OptionsColumn.AllowMove = False
        Me.gcImgIndex.OptionsColumn.ReadOnly = True
        Me.gcImgIndex.Visible = True
        Me.gcImgIndex.VisibleIndex = 0
        Me.gcImgIndex.Width = 34
        '
        'imgEdit
        '
        Me.imgEdit.AutoHeight = False
        Me.imgEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.imgEdit.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 2, 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 3, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 4, 4), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 5, 5), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 6, 6), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 7, 7), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 8, 8)})
        Me.imgEdit.LargeImages = Me.ImageList16
        Me.imgEdit.Name = "imgEdit"
        Me.imgEdit.SmallImages = Me.ImageList16
        '
        'gcName
        '
        Me.gcName.Caption = "Name"
        Me.gcName.FieldName = "Name"
        Me.gcName.Name = "gcName"
        Me.gcName.OptionsColumn.AllowEdit = False
        Me.gcName.OptionsColumn.AllowMove = False
        Me.gcName.OptionsColumn.ReadOnly = True
        Me.gcName.Visible = True
        Me.gcName.VisibleIndex = 1
        Me.gcName.Width = 174
        '
        'gcType
        '
        Me.gcType.Caption = "Type"
        Me.gcType.FieldName = "Type"
        Me.gcType.Name = "gcType"
        Me.gcType.OptionsColumn.AllowEdit = False
        Me.gcType.OptionsColumn.AllowMove = False
        Me.gcType.OptionsColumn.ReadOnly = True
        Me.gcType.Visible = True
        Me.gcType.VisibleIndex = 2
        Me.gcType.Width = 103
        '
        'gcLastUpdated
        '
        Me.gcLastUpdated.Caption = "Last Updated"
        Me.gcLastUpdated.DisplayFormat.FormatString = "MM/dd/yyyy hh:mm:ss tt"
        Me.gcLastUpdated.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.gcLastUpdated.FieldName = "LastUpdated"
        Me.gcLastUpdated.Name = "gcLastUpdated"
        Me.gcLastUpdated.OptionsColumn.AllowEdit = False
        Me.gcLastUpdated.OptionsColumn.AllowMove = False
        Me.gcLastUpdated.OptionsColumn.AllowShowHide = False
        Me.gcLastUpdated.OptionsColumn.ReadOnly = True
        Me.gcLastUpdated.Visible = True
        Me.gcLastUpdated.VisibleIndex = 3
        Me.gcLastUpdated.Width = 250
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 20000
        Me.ToolTipController1.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        '
        'Tabs
        '
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[False]
        Me.Tabs.Location = New System.Drawing.Point(127, 35)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedTabPage = Me.ObjectsTab
        Me.Tabs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.Tabs.Size = New System.Drawing.Size(562, 384)
        Me.Tabs.TabIndex = 12
        Me.Tabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.ObjectsTab, Me.SharedTab})
        '
        'ObjectsTab
        '
        Me.ObjectsTab.Controls.Add(Me.LoadingCircle)
        Me.ObjectsTab.Controls.Add(Me.grd)
        Me.ObjectsTab.Image = CType(resources.GetObject("ObjectsTab.Image"), System.Drawing.Image)
        Me.ObjectsTab.Name = "ObjectsTab"
        Me.ObjectsTab.Size = New System.Drawing.Size(556, 339)
        Me.ObjectsTab.Text = "My Workbooks"
        '
        'SharedTab
        '
        Me.SharedTab.Controls.Add(Me.FilesTree)
        Me.SharedTab.Image = CType(resources.GetObject("SharedTab.Image"), System.Drawing.Image)
        Me.SharedTab.Name = "SharedTab"
        Me.SharedTab.Size = New System.Drawing.Size(556, 339)
        Me.SharedTab.Text = "Workbooks shared with me"
        '
        'FilesTree
        '
        Me.FilesTree.AllowDrop = True
        Me.FilesTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1, Me.cKeyValue})
        Me.FilesTree.ContextMenuStrip = Me.mnuSharedReportsTree
        Me.FilesTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilesTree.Location = New System.Drawing.Point(0, 0)
        Me.FilesTree.Name = "FilesTree"
        Me.FilesTree.OptionsBehavior.Editable = False
        Me.FilesTree.OptionsBehavior.ImmediateEditor = False
        Me.FilesTree.OptionsMenu.EnableColumnMenu = False
        Me.FilesTree.OptionsMenu.EnableFooterMenu = False
        Me.FilesTree.OptionsSelection.InvertSelection = True
        Me.FilesTree.OptionsView.ShowHorzLines = False
        Me.FilesTree.OptionsView.ShowIndicator = False
        Me.FilesTree.OptionsView.ShowVertLines = False
        Me.FilesTree.Size = New System.Drawing.Size(556, 339)
        Me.FilesTree.StateImageList = Me.WorkbookImageList
        Me.FilesTree.TabIndex = 45
        Me.FilesTree.ToolTipController = Me.ToolTipController1
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = "Folders"
        Me.TreeListColumn1.FieldName = "Folders"
        Me.TreeListColumn1.MinWidth = 43
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'cKeyValue
        '
        Me.cKeyValue.FieldName = "KeyValue"
        Me.cKeyValue.Name = "cKeyValue"
        Me.cKeyValue.OptionsColumn.AllowEdit = False
        Me.cKeyValue.OptionsColumn.AllowMove = False
        Me.cKeyValue.OptionsColumn.AllowSort = False
        Me.cKeyValue.OptionsColumn.ReadOnly = True
        Me.cKeyValue.OptionsColumn.ShowInCustomizationForm = False
        '
        'mnuSharedReportsTree
        '
        Me.mnuSharedReportsTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSharedClearCache})
        Me.mnuSharedReportsTree.Name = "mnuSharedReportsTree"
        Me.mnuSharedReportsTree.Size = New System.Drawing.Size(138, 26)
        '
        'mnuSharedClearCache
        '
        Me.mnuSharedClearCache.Name = "mnuSharedClearCache"
        Me.mnuSharedClearCache.Size = New System.Drawing.Size(137, 22)
        Me.mnuSharedClearCache.Text = "Clear Cache"
        '
        'WorkbookImageList
        '
        Me.WorkbookImageList.ImageStream = CType(resources.GetObject("WorkbookImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.WorkbookImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.WorkbookImageList.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.WorkbookImageList.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.WorkbookImageList.Images.SetKeyName(2, "OlapReportIcon16.gif")
        '
        'ExcelAddInDatasetImageList
        '
        Me.ExcelAddInDatasetImageList.ImageStream = CType(resources.GetObject("ExcelAddInDatasetImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ExcelAddInDatasetImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ExcelAddInDatasetImageList.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.ExcelAddInDatasetImageList.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.ExcelAddInDatasetImageList.Images.SetKeyName(2, "ExcelAddInDatasetIcon16.gif")
        '
        'bw
        '
        Me.bw.WorkerSupportsCancellation = True
        '
        'BlueSkyOpenSaveForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(689, 511)
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.pnlFileInfo)
        Me.Controls.Add(Me.pnlAreaSelection)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.DirTree)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlHeader)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "BlueSkyOpenSaveForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlueSky Enterprise Server"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlFooter.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PopupMenu.ResumeLayout(False)
        Me.pnlFileInfo.ResumeLayout(False)
        Me.pnlFileInfo.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAreaSelection.ResumeLayout(False)
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeMenu.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabs.ResumeLayout(False)
        Me.ObjectsTab.ResumeLayout(False)
        Me.SharedTab.ResumeLayout(False)
        CType(Me.FilesTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSharedReportsTree.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
