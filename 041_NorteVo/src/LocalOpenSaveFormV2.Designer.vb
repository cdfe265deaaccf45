<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocalOpenSaveFormV2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LocalOpenSaveFormV2))
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblCurrentPath = New DevExpress.XtraEditors.LabelControl()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.btnNewFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFolderUp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGetFolders = New DevExpress.XtraEditors.SimpleButton()
        Me.lblDirectoryName = New DevExpress.XtraEditors.LabelControl()
        Me.lblLookIn = New DevExpress.XtraEditors.LabelControl()
        Me.pnlAreaSelection = New System.Windows.Forms.Panel()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.lblServerMsg2 = New DevExpress.XtraEditors.LabelControl()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlFileInfo = New System.Windows.Forms.Panel()
        Me.NewFolderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cFolders = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.DirTree = New DevExpress.XtraTreeList.TreeList()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblServerMsg1 = New DevExpress.XtraEditors.LabelControl()
        Me.LoadingCircle = New DorveLin.LoadingCircle()
        Me.NewFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sep1ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grd = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcImgIndex = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.imgEdit = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.gcName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcLastUpdated = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.pnlHeader.SuspendLayout()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.pnlFileInfo.SuspendLayout()
        Me.TreeMenu.SuspendLayout()
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.PopupMenu.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(14, 34)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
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
        Me.lblCurrentPath.Appearance.Options.UseForeColor = True
        Me.lblCurrentPath.Location = New System.Drawing.Point(82, 34)
        Me.lblCurrentPath.Name = "lblCurrentPath"
        Me.lblCurrentPath.Size = New System.Drawing.Size(12, 13)
        Me.lblCurrentPath.TabIndex = 7
        Me.lblCurrentPath.Text = "..."
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.btnNewFolder)
        Me.pnlHeader.Controls.Add(Me.btnDelete)
        Me.pnlHeader.Controls.Add(Me.btnFolderUp)
        Me.pnlHeader.Controls.Add(Me.btnGetFolders)
        Me.pnlHeader.Controls.Add(Me.lblDirectoryName)
        Me.pnlHeader.Controls.Add(Me.lblLookIn)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(52, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(565, 35)
        Me.pnlHeader.TabIndex = 12
        '
        'btnNewFolder
        '
        Me.btnNewFolder.Image = CType(resources.GetObject("btnNewFolder.Image"), System.Drawing.Image)
        Me.btnNewFolder.Location = New System.Drawing.Point(385, 8)
        Me.btnNewFolder.Name = "btnNewFolder"
        Me.btnNewFolder.Size = New System.Drawing.Size(24, 22)
        Me.btnNewFolder.TabIndex = 3
        Me.btnNewFolder.ToolTip = "New Folder"
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(430, 8)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(24, 22)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.ToolTip = "Delete selected object"
        '
        'btnFolderUp
        '
        Me.btnFolderUp.Image = CType(resources.GetObject("btnFolderUp.Image"), System.Drawing.Image)
        Me.btnFolderUp.Location = New System.Drawing.Point(355, 8)
        Me.btnFolderUp.Name = "btnFolderUp"
        Me.btnFolderUp.Size = New System.Drawing.Size(24, 22)
        Me.btnFolderUp.TabIndex = 2
        Me.btnFolderUp.ToolTip = "Up one level"
        '
        'btnGetFolders
        '
        Me.btnGetFolders.Location = New System.Drawing.Point(316, 7)
        Me.btnGetFolders.Name = "btnGetFolders"
        Me.btnGetFolders.Size = New System.Drawing.Size(24, 22)
        Me.btnGetFolders.TabIndex = 1
        Me.btnGetFolders.Text = "..."
        '
        'lblDirectoryName
        '
        Me.lblDirectoryName.Appearance.BackColor = System.Drawing.Color.White
        Me.lblDirectoryName.Appearance.Image = CType(resources.GetObject("lblDirectoryName.Appearance.Image"), System.Drawing.Image)
        Me.lblDirectoryName.Appearance.Options.UseBackColor = True
        Me.lblDirectoryName.Appearance.Options.UseImage = True
        Me.lblDirectoryName.AutoEllipsis = True
        Me.lblDirectoryName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDirectoryName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblDirectoryName.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblDirectoryName.Location = New System.Drawing.Point(79, 8)
        Me.lblDirectoryName.Name = "lblDirectoryName"
        Me.lblDirectoryName.Size = New System.Drawing.Size(237, 20)
        Me.lblDirectoryName.TabIndex = 0
        Me.lblDirectoryName.Text = "<root>"
        '
        'lblLookIn
        '
        Me.lblLookIn.Location = New System.Drawing.Point(25, 11)
        Me.lblLookIn.Name = "lblLookIn"
        Me.lblLookIn.Size = New System.Drawing.Size(37, 13)
        Me.lblLookIn.TabIndex = 0
        Me.lblLookIn.Text = "Look in:"
        '
        'pnlAreaSelection
        '
        Me.pnlAreaSelection.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAreaSelection.Location = New System.Drawing.Point(49, 0)
        Me.pnlAreaSelection.Name = "pnlAreaSelection"
        Me.pnlAreaSelection.Size = New System.Drawing.Size(3, 361)
        Me.pnlAreaSelection.TabIndex = 17
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 34)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "Current Path:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(79, 13)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(307, 20)
        Me.txtFileName.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(14, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Open"
        '
        'lblServerMsg2
        '
        Me.lblServerMsg2.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.lblServerMsg2.Appearance.Options.UseForeColor = True
        Me.lblServerMsg2.Location = New System.Drawing.Point(6, 50)
        Me.lblServerMsg2.Name = "lblServerMsg2"
        Me.lblServerMsg2.Size = New System.Drawing.Size(78, 13)
        Me.lblServerMsg2.TabIndex = 5
        Me.lblServerMsg2.Text = "Number of Files:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(462, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(106, 68)
        Me.Panel4.TabIndex = 3
        '
        'pnlFileInfo
        '
        Me.pnlFileInfo.Controls.Add(Me.lblServerMsg2)
        Me.pnlFileInfo.Controls.Add(Me.Panel4)
        Me.pnlFileInfo.Controls.Add(Me.txtFileName)
        Me.pnlFileInfo.Controls.Add(Me.LabelControl2)
        Me.pnlFileInfo.Controls.Add(Me.lblCurrentPath)
        Me.pnlFileInfo.Controls.Add(Me.LabelControl1)
        Me.pnlFileInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFileInfo.Location = New System.Drawing.Point(49, 361)
        Me.pnlFileInfo.Name = "pnlFileInfo"
        Me.pnlFileInfo.Size = New System.Drawing.Size(568, 68)
        Me.pnlFileInfo.TabIndex = 18
        '
        'NewFolderToolStripMenuItem1
        '
        Me.NewFolderToolStripMenuItem1.Name = "NewFolderToolStripMenuItem1"
        Me.NewFolderToolStripMenuItem1.Size = New System.Drawing.Size(139, 22)
        Me.NewFolderToolStripMenuItem1.Text = "New Folder"
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(43, 0)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(6, 429)
        Me.SplitterControl1.TabIndex = 16
        Me.SplitterControl1.TabStop = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(136, 6)
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(139, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'TreeMenu
        '
        Me.TreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFolderToolStripMenuItem1, Me.ToolStripMenuItem1, Me.DeleteToolStripMenuItem1})
        Me.TreeMenu.Name = "TreeMenu"
        Me.TreeMenu.Size = New System.Drawing.Size(140, 54)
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
        'DirTree
        '
        Me.DirTree.AllowDrop = True
        Me.DirTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cFolders})
        Me.DirTree.ContextMenuStrip = Me.TreeMenu
        Me.DirTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.DirTree.Location = New System.Drawing.Point(0, 0)
        Me.DirTree.Name = "DirTree"
        Me.DirTree.OptionsBehavior.Editable = False
        Me.DirTree.OptionsBehavior.ImmediateEditor = False
        Me.DirTree.OptionsMenu.EnableColumnMenu = False
        Me.DirTree.OptionsMenu.EnableFooterMenu = False
        Me.DirTree.OptionsSelection.InvertSelection = True
        Me.DirTree.OptionsView.ShowHorzLines = False
        Me.DirTree.OptionsView.ShowIndicator = False
        Me.DirTree.OptionsView.ShowVertLines = False
        Me.DirTree.Size = New System.Drawing.Size(43, 429)
        Me.DirTree.StateImageList = Me.ImageList16
        Me.DirTree.TabIndex = 1
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.ImageList16.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.ImageList16.Images.SetKeyName(2, "BlueTreeDot16.gif")
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "TreeFolderClosed32.gif")
        Me.ImageList32.Images.SetKeyName(1, "TreeFolderOpen32.gif")
        Me.ImageList32.Images.SetKeyName(2, "GlassOrb32x32.png")
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.Panel1)
        Me.pnlFooter.Controls.Add(Me.lblServerMsg1)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 429)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(617, 22)
        Me.pnlFooter.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(511, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(106, 22)
        Me.Panel1.TabIndex = 5
        '
        'lblServerMsg1
        '
        Me.lblServerMsg1.Appearance.ForeColor = System.Drawing.Color.DarkGray
        Me.lblServerMsg1.Appearance.Options.UseForeColor = True
        Me.lblServerMsg1.Location = New System.Drawing.Point(9, 5)
        Me.lblServerMsg1.Name = "lblServerMsg1"
        Me.lblServerMsg1.Size = New System.Drawing.Size(60, 13)
        Me.lblServerMsg1.TabIndex = 4
        Me.lblServerMsg1.Text = "Last Access:"
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.BackColor = System.Drawing.Color.White
        Me.LoadingCircle.Color = System.Drawing.Color.DarkGray
        Me.LoadingCircle.InnerCircleRadius = 8
        Me.LoadingCircle.Location = New System.Drawing.Point(312, 166)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 10
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(33, 31)
        Me.LoadingCircle.SpokeThickness = 4
        Me.LoadingCircle.TabIndex = 13
        Me.LoadingCircle.Visible = False
        '
        'NewFolderToolStripMenuItem
        '
        Me.NewFolderToolStripMenuItem.Name = "NewFolderToolStripMenuItem"
        Me.NewFolderToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.NewFolderToolStripMenuItem.Text = "New Folder"
        '
        'Sep1ToolStripMenuItem
        '
        Me.Sep1ToolStripMenuItem.Name = "Sep1ToolStripMenuItem"
        Me.Sep1ToolStripMenuItem.Size = New System.Drawing.Size(136, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'PopupMenu
        '
        Me.PopupMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFolderToolStripMenuItem, Me.Sep1ToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripMenuItem2, Me.DeleteToolStripMenuItem})
        Me.PopupMenu.Name = "PopupMenu"
        Me.PopupMenu.Size = New System.Drawing.Size(140, 82)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(136, 6)
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'grd
        '
        Me.grd.ContextMenuStrip = Me.PopupMenu
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(52, 35)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.imgEdit})
        Me.grd.Size = New System.Drawing.Size(565, 326)
        Me.grd.TabIndex = 0
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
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
        Me.imgEdit.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 2, 2)})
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
        'LocalOpenSaveFormV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 451)
        Me.Controls.Add(Me.LoadingCircle)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlAreaSelection)
        Me.Controls.Add(Me.pnlFileInfo)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.DirTree)
        Me.Controls.Add(Me.pnlFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LocalOpenSaveFormV2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.pnlFileInfo.ResumeLayout(False)
        Me.pnlFileInfo.PerformLayout()
        Me.TreeMenu.ResumeLayout(False)
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlFooter.PerformLayout()
        Me.PopupMenu.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCurrentPath As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents btnNewFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFolderUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGetFolders As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblDirectoryName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLookIn As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlAreaSelection As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblServerMsg2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlFileInfo As System.Windows.Forms.Panel
    Friend WithEvents NewFolderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cFolders As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents DirTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblServerMsg1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LoadingCircle As DorveLin.LoadingCircle
    Friend WithEvents NewFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sep1ToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcImgIndex As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcLastUpdated As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents imgEdit As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
End Class
