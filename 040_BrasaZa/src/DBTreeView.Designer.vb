<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBTreeView))
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.btnNewConnection = New DevExpress.XtraBars.BarButtonItem
        Me.btnRemoveConnection = New DevExpress.XtraBars.BarButtonItem
        Me.btnAddToFavorites = New DevExpress.XtraBars.BarButtonItem
        Me.btnTableSort = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ToolBarImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tbAddConnection = New DevExpress.XtraBars.BarListItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.btnSort = New DevExpress.XtraBars.BarButtonItem
        Me.Tabs = New DevExpress.XtraTab.XtraTabControl
        Me.tbDatabase = New DevExpress.XtraTab.XtraTabPage
        Me.DBTree = New DevExpress.XtraTreeList.TreeList
        Me.NodeObject = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ObjectType = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tbRepository = New DevExpress.XtraTab.XtraTabPage
        Me.RepositoryTree = New DevExpress.XtraTreeList.TreeList
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabs.SuspendLayout()
        Me.tbDatabase.SuspendLayout()
        CType(Me.DBTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbRepository.SuspendLayout()
        CType(Me.RepositoryTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ToolBarImages
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbAddConnection, Me.BarButtonItem1, Me.btnNewConnection, Me.BarButtonItem3, Me.btnRemoveConnection, Me.BarButtonItem2, Me.btnAddToFavorites, Me.btnSort, Me.btnTableSort})
        Me.BarManager1.LargeImages = Me.ToolBarImages
        Me.BarManager1.MaxItemId = 9
        '
        'Bar1
        '
        Me.Bar1.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Bar1.BarName = "Tree Options"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnNewConnection), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRemoveConnection), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddToFavorites), New DevExpress.XtraBars.LinkPersistInfo(Me.btnTableSort)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "DBControlsBar"
        '
        'btnNewConnection
        '
        Me.btnNewConnection.Caption = "New Connection"
        Me.btnNewConnection.Id = 2
        Me.btnNewConnection.ImageIndex = 0
        Me.btnNewConnection.LargeImageIndex = 0
        Me.btnNewConnection.Name = "btnNewConnection"
        ToolTipTitleItem1.Text = "Database Wizard"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Add tables and views to your list of available database objects"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.btnNewConnection.SuperTip = SuperToolTip1
        '
        'btnRemoveConnection
        '
        Me.btnRemoveConnection.Caption = "Remove Node"
        Me.btnRemoveConnection.Id = 4
        Me.btnRemoveConnection.ImageIndex = 1
        Me.btnRemoveConnection.LargeImageIndex = 1
        Me.btnRemoveConnection.Name = "btnRemoveConnection"
        ToolTipTitleItem2.Text = "Remove Node"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "The remove node button will remove the currently selected node from the tree"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.btnRemoveConnection.SuperTip = SuperToolTip2
        '
        'btnAddToFavorites
        '
        Me.btnAddToFavorites.Caption = "Add to Favorites"
        Me.btnAddToFavorites.Id = 6
        Me.btnAddToFavorites.ImageIndex = 2
        Me.btnAddToFavorites.LargeImageIndex = 2
        Me.btnAddToFavorites.Name = "btnAddToFavorites"
        ToolTipTitleItem3.Text = "Add to Favorites"
        ToolTipItem3.LeftIndent = 6
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.btnAddToFavorites.SuperTip = SuperToolTip3
        '
        'btnTableSort
        '
        Me.btnTableSort.Caption = "Sort"
        Me.btnTableSort.Id = 8
        Me.btnTableSort.ImageIndex = 3
        Me.btnTableSort.ImageIndexDisabled = 4
        Me.btnTableSort.LargeImageIndex = 3
        Me.btnTableSort.LargeImageIndexDisabled = 4
        Me.btnTableSort.Name = "btnTableSort"
        ToolTipTitleItem4.Text = "Sort Tables"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Click on the catalog/database tree node, then click this Sort button to sort the " & _
            "tables in the list."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.btnTableSort.SuperTip = SuperToolTip4
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(246, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 391)
        Me.barDockControlBottom.Size = New System.Drawing.Size(246, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 351)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(246, 40)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 351)
        '
        'ToolBarImages
        '
        Me.ToolBarImages.ImageStream = CType(resources.GetObject("ToolBarImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ToolBarImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ToolBarImages.Images.SetKeyName(0, "")
        Me.ToolBarImages.Images.SetKeyName(1, "")
        Me.ToolBarImages.Images.SetKeyName(2, "AddToFavoritesToolbarIcon.gif")
        Me.ToolBarImages.Images.SetKeyName(3, "")
        Me.ToolBarImages.Images.SetKeyName(4, "")
        '
        'tbAddConnection
        '
        Me.tbAddConnection.Caption = "Add Connection"
        Me.tbAddConnection.Id = 0
        Me.tbAddConnection.Name = "tbAddConnection"
        Me.tbAddConnection.Strings.AddRange(New Object() {"ODBC", "OleDb", "Sql Server", "Oracle"})
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Remove Connection"
        Me.BarButtonItem1.Id = 1
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Id = 3
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Add to Favorites"
        Me.BarButtonItem2.Id = 5
        Me.BarButtonItem2.ImageIndex = 2
        Me.BarButtonItem2.LargeImageIndex = 2
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'btnSort
        '
        Me.btnSort.Caption = "Sort"
        Me.btnSort.Id = 7
        Me.btnSort.ImageIndex = 3
        Me.btnSort.LargeImageIndex = 3
        Me.btnSort.Name = "btnSort"
        ToolTipTitleItem5.Text = "Sort Tables"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Sorts the tables under the selected catalog/database tree node."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.btnSort.SuperTip = SuperToolTip5
        '
        'Tabs
        '
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.Tabs.Location = New System.Drawing.Point(0, 40)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedTabPage = Me.tbDatabase
        Me.Tabs.Size = New System.Drawing.Size(246, 351)
        Me.Tabs.TabIndex = 4
        Me.Tabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbDatabase, Me.tbRepository})
        Me.Tabs.Text = "XtraTabControl1"
        '
        'tbDatabase
        '
        Me.tbDatabase.Controls.Add(Me.DBTree)
        Me.tbDatabase.Name = "tbDatabase"
        Me.tbDatabase.Size = New System.Drawing.Size(237, 320)
        Me.tbDatabase.Text = "Database"
        '
        'DBTree
        '
        Me.DBTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.DBTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.Silver
        Me.DBTree.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.DBTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DBTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.DBTree.Appearance.FocusedCell.Options.UseForeColor = True
        Me.DBTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.DBTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.Silver
        Me.DBTree.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.DBTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DBTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.DBTree.Appearance.FocusedRow.Options.UseForeColor = True
        Me.DBTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.DBTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.Silver
        Me.DBTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.DBTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DBTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.DBTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.DBTree.Appearance.Row.ForeColor = System.Drawing.Color.Black
        Me.DBTree.Appearance.Row.Options.UseForeColor = True
        Me.DBTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.DBTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.Silver
        Me.DBTree.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.DBTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DBTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.DBTree.Appearance.SelectedRow.Options.UseForeColor = True
        Me.DBTree.Appearance.TreeLine.BackColor = System.Drawing.Color.Silver
        Me.DBTree.Appearance.TreeLine.BackColor2 = System.Drawing.Color.Silver
        Me.DBTree.Appearance.TreeLine.ForeColor = System.Drawing.Color.Transparent
        Me.DBTree.Appearance.TreeLine.Options.UseBackColor = True
        Me.DBTree.Appearance.TreeLine.Options.UseForeColor = True
        Me.DBTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.NodeObject, Me.ObjectType})
        Me.DBTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DBTree.Location = New System.Drawing.Point(0, 0)
        Me.DBTree.Name = "DBTree"
        Me.DBTree.BeginUnboundLoad()
        Me.DBTree.AppendNode(New Object() {"My Favorites", Nothing}, -1, 0, 0, 0)
        Me.DBTree.AppendNode(New Object() {"Databases", Nothing}, -1, 0, 0, 1)
        Me.DBTree.EndUnboundLoad()
        Me.DBTree.OptionsBehavior.AllowIncrementalSearch = True
        Me.DBTree.OptionsBehavior.DragNodes = True
        Me.DBTree.OptionsBehavior.Editable = False
        Me.DBTree.OptionsBehavior.ImmediateEditor = False
        Me.DBTree.OptionsView.ShowHorzLines = False
        Me.DBTree.OptionsView.ShowIndicator = False
        Me.DBTree.OptionsView.ShowVertLines = False
        Me.DBTree.Size = New System.Drawing.Size(237, 320)
        Me.DBTree.StateImageList = Me.TreeImages
        Me.DBTree.TabIndex = 0
        Me.DBTree.TreeLevelWidth = 12
        '
        'NodeObject
        '
        Me.NodeObject.Caption = "Node"
        Me.NodeObject.FieldName = "NodeObject"
        Me.NodeObject.MinWidth = 39
        Me.NodeObject.Name = "NodeObject"
        Me.NodeObject.OptionsColumn.AllowEdit = False
        Me.NodeObject.OptionsColumn.AllowFocus = False
        Me.NodeObject.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.NodeObject.OptionsColumn.ReadOnly = True
        Me.NodeObject.OptionsColumn.ShowInCustomizationForm = False
        Me.NodeObject.Visible = True
        Me.NodeObject.VisibleIndex = 0
        Me.NodeObject.Width = 188
        '
        'ObjectType
        '
        Me.ObjectType.Caption = "Type"
        Me.ObjectType.FieldName = "ObjectType"
        Me.ObjectType.Name = "ObjectType"
        Me.ObjectType.OptionsColumn.AllowEdit = False
        Me.ObjectType.OptionsColumn.AllowFocus = False
        Me.ObjectType.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.ObjectType.OptionsColumn.ReadOnly = True
        Me.ObjectType.OptionsColumn.ShowInCustomizationForm = False
        Me.ObjectType.Visible = True
        Me.ObjectType.VisibleIndex = 1
        Me.ObjectType.Width = 45
        '
        'TreeImages
        '
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeImages.Images.SetKeyName(0, "Heart.gif")
        Me.TreeImages.Images.SetKeyName(1, "Database.gif")
        Me.TreeImages.Images.SetKeyName(2, "ODBCTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(3, "OLEDBTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(4, "MSSQLTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(5, "OracleTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(6, "ServerTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(7, "CatalogTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(8, "TableTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(9, "ViewTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(10, "ColumnsTreeIcon.gif")
        Me.TreeImages.Images.SetKeyName(11, "ColumnDot.gif")
        Me.TreeImages.Images.SetKeyName(12, "bolean_field_16.gif")
        Me.TreeImages.Images.SetKeyName(13, "bynary_field_16.gif")
        Me.TreeImages.Images.SetKeyName(14, "calendar_16.gif")
        Me.TreeImages.Images.SetKeyName(15, "field_16.gif")
        Me.TreeImages.Images.SetKeyName(16, "image_field_16.gif")
        Me.TreeImages.Images.SetKeyName(17, "Number.gif")
        Me.TreeImages.Images.SetKeyName(18, "String.gif")
        '
        'tbRepository
        '
        Me.tbRepository.Controls.Add(Me.RepositoryTree)
        Me.tbRepository.Name = "tbRepository"
        Me.tbRepository.PageVisible = False
        Me.tbRepository.Size = New System.Drawing.Size(237, 320)
        Me.tbRepository.Text = "Repository"
        '
        'RepositoryTree
        '
        Me.RepositoryTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.RepositoryTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.Silver
        Me.RepositoryTree.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.RepositoryTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RepositoryTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.RepositoryTree.Appearance.FocusedCell.Options.UseForeColor = True
        Me.RepositoryTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.RepositoryTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.Silver
        Me.RepositoryTree.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.RepositoryTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RepositoryTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.RepositoryTree.Appearance.FocusedRow.Options.UseForeColor = True
        Me.RepositoryTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.RepositoryTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.Silver
        Me.RepositoryTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.RepositoryTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RepositoryTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.RepositoryTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.RepositoryTree.Appearance.Row.ForeColor = System.Drawing.Color.Black
        Me.RepositoryTree.Appearance.Row.Options.UseForeColor = True
        Me.RepositoryTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.RepositoryTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.Silver
        Me.RepositoryTree.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.RepositoryTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.RepositoryTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.RepositoryTree.Appearance.SelectedRow.Options.UseForeColor = True
        Me.RepositoryTree.Appearance.TreeLine.BackColor = System.Drawing.Color.Silver
        Me.RepositoryTree.Appearance.TreeLine.BackColor2 = System.Drawing.Color.Silver
        Me.RepositoryTree.Appearance.TreeLine.ForeColor = System.Drawing.Color.Transparent
        Me.RepositoryTree.Appearance.TreeLine.Options.UseBackColor = True
        Me.RepositoryTree.Appearance.TreeLine.Options.UseForeColor = True
        Me.RepositoryTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1, Me.TreeListColumn2})
        Me.RepositoryTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepositoryTree.Location = New System.Drawing.Point(0, 0)
        Me.RepositoryTree.Name = "RepositoryTree"
        Me.RepositoryTree.BeginUnboundLoad()
        Me.RepositoryTree.AppendNode(New Object() {"My Favorites", Nothing}, -1, 0, 0, 0)
        Me.RepositoryTree.AppendNode(New Object() {"Databases", Nothing}, -1, 0, 0, 1)
        Me.RepositoryTree.EndUnboundLoad()
        Me.RepositoryTree.OptionsBehavior.AllowIncrementalSearch = True
        Me.RepositoryTree.OptionsBehavior.Editable = False
        Me.RepositoryTree.OptionsBehavior.ImmediateEditor = False
        Me.RepositoryTree.OptionsView.ShowHorzLines = False
        Me.RepositoryTree.OptionsView.ShowIndicator = False
        Me.RepositoryTree.OptionsView.ShowVertLines = False
        Me.RepositoryTree.Size = New System.Drawing.Size(237, 320)
        Me.RepositoryTree.StateImageList = Me.TreeImages
        Me.RepositoryTree.TabIndex = 1
        Me.RepositoryTree.TreeLevelWidth = 12
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = "Node"
        Me.TreeListColumn1.FieldName = "NodeObject"
        Me.TreeListColumn1.MinWidth = 39
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.OptionsColumn.AllowEdit = False
        Me.TreeListColumn1.OptionsColumn.AllowFocus = False
        Me.TreeListColumn1.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TreeListColumn1.OptionsColumn.ReadOnly = True
        Me.TreeListColumn1.OptionsColumn.ShowInCustomizationForm = False
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        Me.TreeListColumn1.Width = 188
        '
        'TreeListColumn2
        '
        Me.TreeListColumn2.Caption = "Type"
        Me.TreeListColumn2.FieldName = "ObjectType"
        Me.TreeListColumn2.Name = "TreeListColumn2"
        Me.TreeListColumn2.OptionsColumn.AllowEdit = False
        Me.TreeListColumn2.OptionsColumn.AllowFocus = False
        Me.TreeListColumn2.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TreeListColumn2.OptionsColumn.ReadOnly = True
        Me.TreeListColumn2.OptionsColumn.ShowInCustomizationForm = False
        Me.TreeListColumn2.Visible = True
        Me.TreeListColumn2.VisibleIndex = 1
        Me.TreeListColumn2.Width = 45
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "New Connection"
        Me.BarButtonItem4.Id = 2
        Me.BarButtonItem4.ImageIndex = 0
        Me.BarButtonItem4.LargeImageIndex = 0
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'DBTreeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "DBTreeView"
        Me.Size = New System.Drawing.Size(246, 391)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabs.ResumeLayout(False)
        Me.tbDatabase.ResumeLayout(False)
        CType(Me.DBTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbRepository.ResumeLayout(False)
        CType(Me.RepositoryTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents Tabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbDatabase As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbRepository As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DBTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents tbAddConnection As DevExpress.XtraBars.BarListItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnNewConnection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolBarImages As System.Windows.Forms.ImageList
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRemoveConnection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NodeObject As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ObjectType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeImages As System.Windows.Forms.ImageList
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddToFavorites As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSort As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnTableSort As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeListColumn2 As DevExpress.XtraTreeList.Columns.TreeListColumn

End Class
