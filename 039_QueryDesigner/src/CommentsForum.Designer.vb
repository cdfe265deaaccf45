<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommentsForum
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
    Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
    Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CommentsForum))
    Me.CardView1 = New DevExpress.XtraGrid.Views.Card.CardView()
    Me.grd = New DevExpress.XtraGrid.GridControl()
    Me.LayoutView1 = New DevExpress.XtraGrid.Views.Layout.LayoutView()
    Me.clUSERNAME = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
    Me.layoutViewField_LayoutViewColumn1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
    Me.slDATESTAMP = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
    Me.layoutViewField_LayoutViewColumn2 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
    Me.clCOMMENT = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
    Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
    Me.layoutViewField_LayoutViewColumn3 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
    Me.clImage = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
    Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
    Me.layoutViewField_LayoutViewColumn1_1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.LayoutViewCard1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
    Me.item1 = New DevExpress.XtraLayout.SimpleSeparator()
    Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
    Me.cKEYID = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.cORDINAL = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.cUSERNAME = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.cDATESTAMP = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.cCOMMENT = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.Panel11 = New System.Windows.Forms.Panel()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.cboViewType = New DevExpress.XtraEditors.ComboBoxEdit()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.llRefresh = New System.Windows.Forms.LinkLabel()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.txtComment = New DevExpress.XtraEditors.MemoEdit()
    Me.Panel7 = New System.Windows.Forms.Panel()
    Me.Panel6 = New System.Windows.Forms.Panel()
    Me.Panel5 = New System.Windows.Forms.Panel()
    Me.Panel4 = New System.Windows.Forms.Panel()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.lblTextCounter = New System.Windows.Forms.Label()
    Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
    Me.btnAddComment = New DevExpress.XtraEditors.SimpleButton()
    Me.Panel8 = New System.Windows.Forms.Panel()
    Me.Panel9 = New System.Windows.Forms.Panel()
    Me.lblCardCount = New System.Windows.Forms.Label()
    Me.lblBottomCardFading = New System.Windows.Forms.Label()
    Me.lblBottomCardAlphaLevel = New System.Windows.Forms.Label()
    Me.lblBottomCardScale = New System.Windows.Forms.Label()
    Me.lblRollAngle = New System.Windows.Forms.Label()
    Me.lblPitchAngle = New System.Windows.Forms.Label()
    Me.bottomCardFading = New DevExpress.XtraEditors.ZoomTrackBarControl()
    Me.endAlpha = New DevExpress.XtraEditors.ZoomTrackBarControl()
    Me.endSizeScale = New DevExpress.XtraEditors.ZoomTrackBarControl()
    Me.rollAngle = New DevExpress.XtraEditors.ZoomTrackBarControl()
    Me.flatFactor = New DevExpress.XtraEditors.ZoomTrackBarControl()
    Me.cardsCount = New DevExpress.XtraEditors.ZoomTrackBarControl()
    Me.Panel10 = New System.Windows.Forms.Panel()
    Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
    CType(Me.CardView1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.layoutViewField_LayoutViewColumn1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.layoutViewField_LayoutViewColumn2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.layoutViewField_LayoutViewColumn3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.layoutViewField_LayoutViewColumn1_1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.item1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel3.SuspendLayout()
    Me.Panel11.SuspendLayout()
    CType(Me.cboViewType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    CType(Me.txtComment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel2.SuspendLayout()
    Me.Panel9.SuspendLayout()
    CType(Me.bottomCardFading, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.bottomCardFading.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.endAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.endAlpha.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.endSizeScale, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.endSizeScale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rollAngle, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rollAngle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.flatFactor, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.flatFactor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cardsCount, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cardsCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'CardView1
    '
    Me.CardView1.CardInterval = 20
    Me.CardView1.FocusedCardTopFieldIndex = 0
    Me.CardView1.GridControl = Me.grd
    Me.CardView1.MaximumCardColumns = 3
    Me.CardView1.Name = "CardView1"
    Me.CardView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
    Me.CardView1.OptionsBehavior.Editable = False
    Me.CardView1.OptionsBehavior.FieldAutoHeight = True
    Me.CardView1.OptionsView.ShowCardCaption = False
    Me.CardView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
    '
    'grd
    '
    Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
    GridLevelNode1.LevelTemplate = Me.CardView1
    GridLevelNode1.RelationName = "Level1"
    GridLevelNode2.LevelTemplate = Me.LayoutView1
    GridLevelNode2.RelationName = "Level2"
    Me.grd.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
    Me.grd.Location = New System.Drawing.Point(6, 55)
    Me.grd.MainView = Me.GridView1
    Me.grd.Name = "grd"
    Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoEdit1, Me.RepositoryItemPictureEdit1})
    Me.grd.Size = New System.Drawing.Size(773, 431)
    Me.grd.TabIndex = 0
    Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.LayoutView1, Me.GridView1, Me.CardView1})
    '
    'LayoutView1
    '
    Me.LayoutView1.CardMinSize = New System.Drawing.Size(267, 249)
    Me.LayoutView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.LayoutViewColumn() {Me.clUSERNAME, Me.slDATESTAMP, Me.clCOMMENT, Me.clImage})
    Me.LayoutView1.GridControl = Me.grd
    Me.LayoutView1.Images = Me.ImageList1
    Me.LayoutView1.Name = "LayoutView1"
    Me.LayoutView1.OptionsBehavior.AllowRuntimeCustomization = False
    Me.LayoutView1.OptionsBehavior.Editable = False
    Me.LayoutView1.OptionsCarouselMode.BottomCardAlphaLevel = 0.5!
    Me.LayoutView1.OptionsCarouselMode.BottomCardScale = 0.4!
    Me.LayoutView1.OptionsCarouselMode.CardCount = 10
    Me.LayoutView1.OptionsCarouselMode.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
    Me.LayoutView1.OptionsCarouselMode.PitchAngle = 2.094395!
    Me.LayoutView1.OptionsCarouselMode.RollAngle = 3.246312!
    Me.LayoutView1.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.Carousel
    Me.LayoutView1.TemplateCard = Me.LayoutViewCard1
    '
    'clUSERNAME
    '
    Me.clUSERNAME.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.clUSERNAME.AppearanceCell.Options.UseFont = True
    Me.clUSERNAME.Caption = "User"
    Me.clUSERNAME.FieldName = "USERNAME"
    Me.clUSERNAME.LayoutViewField = Me.layoutViewField_LayoutViewColumn1
    Me.clUSERNAME.Name = "clUSERNAME"
    Me.clUSERNAME.OptionsColumn.AllowEdit = False
    Me.clUSERNAME.OptionsColumn.AllowFocus = False
    Me.clUSERNAME.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
    Me.clUSERNAME.OptionsColumn.AllowIncrementalSearch = False
    Me.clUSERNAME.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
    Me.clUSERNAME.OptionsColumn.AllowMove = False
    Me.clUSERNAME.OptionsColumn.AllowShowHide = False
    Me.clUSERNAME.OptionsColumn.AllowSize = False
    Me.clUSERNAME.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.clUSERNAME.OptionsColumn.ReadOnly = True
    Me.clUSERNAME.OptionsFilter.AllowAutoFilter = False
    Me.clUSERNAME.OptionsFilter.AllowFilter = False
    '
    'layoutViewField_LayoutViewColumn1
    '
    Me.layoutViewField_LayoutViewColumn1.EditorPreferredWidth = 211
    Me.layoutViewField_LayoutViewColumn1.Location = New System.Drawing.Point(0, 28)
    Me.layoutViewField_LayoutViewColumn1.Name = "layoutViewField_LayoutViewColumn1"
    Me.layoutViewField_LayoutViewColumn1.Size = New System.Drawing.Size(269, 20)
    Me.layoutViewField_LayoutViewColumn1.TextSize = New System.Drawing.Size(49, 13)
    Me.layoutViewField_LayoutViewColumn1.TextToControlDistance = 5
    '
    'slDATESTAMP
    '
    Me.slDATESTAMP.Caption = "Date"
    Me.slDATESTAMP.DisplayFormat.FormatString = "MM/dd/yyyy"
    Me.slDATESTAMP.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
    Me.slDATESTAMP.FieldName = "DATESTAMP"
    Me.slDATESTAMP.LayoutViewField = Me.layoutViewField_LayoutViewColumn2
    Me.slDATESTAMP.Name = "slDATESTAMP"
    Me.slDATESTAMP.OptionsColumn.AllowEdit = False
    Me.slDATESTAMP.OptionsColumn.AllowFocus = False
    Me.slDATESTAMP.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
    Me.slDATESTAMP.OptionsColumn.AllowIncrementalSearch = False
    Me.slDATESTAMP.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
    Me.slDATESTAMP.OptionsColumn.AllowMove = False
    Me.slDATESTAMP.OptionsColumn.AllowShowHide = False
    Me.slDATESTAMP.OptionsColumn.AllowSize = False
    Me.slDATESTAMP.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.slDATESTAMP.OptionsColumn.ReadOnly = True
    Me.slDATESTAMP.OptionsFilter.AllowAutoFilter = False
    Me.slDATESTAMP.OptionsFilter.AllowFilter = False
    '
    'layoutViewField_LayoutViewColumn2
    '
    Me.layoutViewField_LayoutViewColumn2.EditorPreferredWidth = 211
    Me.layoutViewField_LayoutViewColumn2.Location = New System.Drawing.Point(0, 48)
    Me.layoutViewField_LayoutViewColumn2.Name = "layoutViewField_LayoutViewColumn2"
    Me.layoutViewField_LayoutViewColumn2.Size = New System.Drawing.Size(269, 20)
    Me.layoutViewField_LayoutViewColumn2.TextSize = New System.Drawing.Size(49, 13)
    Me.layoutViewField_LayoutViewColumn2.TextToControlDistance = 5
    '
    'clCOMMENT
    '
    Me.clCOMMENT.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.clCOMMENT.AppearanceCell.Options.UseForeColor = True
    Me.clCOMMENT.AppearanceCell.Options.UseTextOptions = True
    Me.clCOMMENT.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.clCOMMENT.Caption = "Comment"
    Me.clCOMMENT.ColumnEdit = Me.RepositoryItemMemoEdit1
    Me.clCOMMENT.FieldName = "MCOMMENT"
    Me.clCOMMENT.LayoutViewField = Me.layoutViewField_LayoutViewColumn3
    Me.clCOMMENT.Name = "clCOMMENT"
    Me.clCOMMENT.OptionsColumn.AllowEdit = False
    Me.clCOMMENT.OptionsColumn.AllowFocus = False
    Me.clCOMMENT.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
    Me.clCOMMENT.OptionsColumn.AllowIncrementalSearch = False
    Me.clCOMMENT.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
    Me.clCOMMENT.OptionsColumn.AllowMove = False
    Me.clCOMMENT.OptionsColumn.AllowShowHide = False
    Me.clCOMMENT.OptionsColumn.AllowSize = False
    Me.clCOMMENT.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.clCOMMENT.OptionsColumn.ReadOnly = True
    Me.clCOMMENT.OptionsFilter.AllowAutoFilter = False
    Me.clCOMMENT.OptionsFilter.AllowFilter = False
    '
    'RepositoryItemMemoEdit1
    '
    Me.RepositoryItemMemoEdit1.Appearance.Options.UseTextOptions = True
    Me.RepositoryItemMemoEdit1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
    Me.RepositoryItemMemoEdit1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    Me.RepositoryItemMemoEdit1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
    Me.RepositoryItemMemoEdit1.ReadOnly = True
    '
    'layoutViewField_LayoutViewColumn3
    '
    Me.layoutViewField_LayoutViewColumn3.EditorPreferredWidth = 265
    Me.layoutViewField_LayoutViewColumn3.ImageAlignment = System.Drawing.ContentAlignment.TopLeft
    Me.layoutViewField_LayoutViewColumn3.Location = New System.Drawing.Point(0, 70)
    Me.layoutViewField_LayoutViewColumn3.Name = "layoutViewField_LayoutViewColumn3"
    Me.layoutViewField_LayoutViewColumn3.Size = New System.Drawing.Size(269, 44)
    Me.layoutViewField_LayoutViewColumn3.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 0)
    Me.layoutViewField_LayoutViewColumn3.TextLocation = DevExpress.Utils.Locations.Right
    Me.layoutViewField_LayoutViewColumn3.TextSize = New System.Drawing.Size(49, 13)
    Me.layoutViewField_LayoutViewColumn3.TextToControlDistance = 5
    '
    'clImage
    '
    Me.clImage.ColumnEdit = Me.RepositoryItemPictureEdit1
    Me.clImage.ImageIndex = 0
    Me.clImage.LayoutViewField = Me.layoutViewField_LayoutViewColumn1_1
    Me.clImage.Name = "clImage"
    Me.clImage.OptionsColumn.AllowEdit = False
    Me.clImage.OptionsColumn.AllowFocus = False
    Me.clImage.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
    Me.clImage.OptionsColumn.AllowIncrementalSearch = False
    Me.clImage.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
    Me.clImage.OptionsColumn.AllowMove = False
    Me.clImage.OptionsColumn.AllowShowHide = False
    Me.clImage.OptionsColumn.AllowSize = False
    Me.clImage.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.clImage.OptionsColumn.ReadOnly = True
    Me.clImage.OptionsFilter.AllowAutoFilter = False
    Me.clImage.OptionsFilter.AllowFilter = False
    '
    'RepositoryItemPictureEdit1
    '
    Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
    Me.RepositoryItemPictureEdit1.NullText = " "
    '
    'layoutViewField_LayoutViewColumn1_1
    '
    Me.layoutViewField_LayoutViewColumn1_1.EditorPreferredWidth = 211
    Me.layoutViewField_LayoutViewColumn1_1.ImageIndex = 0
    Me.layoutViewField_LayoutViewColumn1_1.Location = New System.Drawing.Point(0, 0)
    Me.layoutViewField_LayoutViewColumn1_1.Name = "layoutViewField_LayoutViewColumn1_1"
    Me.layoutViewField_LayoutViewColumn1_1.Size = New System.Drawing.Size(269, 28)
    Me.layoutViewField_LayoutViewColumn1_1.TextSize = New System.Drawing.Size(49, 24)
    Me.layoutViewField_LayoutViewColumn1_1.TextToControlDistance = 5
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "CommentsIcon24.gif")
    '
    'LayoutViewCard1
    '
    Me.LayoutViewCard1.CustomizationFormText = "TemplateCard"
    Me.LayoutViewCard1.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
    Me.LayoutViewCard1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutViewField_LayoutViewColumn1, Me.layoutViewField_LayoutViewColumn2, Me.layoutViewField_LayoutViewColumn3, Me.item1, Me.layoutViewField_LayoutViewColumn1_1})
    Me.LayoutViewCard1.Name = "LayoutViewCard1"
    Me.LayoutViewCard1.OptionsItemText.TextToControlDistance = 5
    Me.LayoutViewCard1.Text = "TemplateCard"
    '
    'item1
    '
    Me.item1.CustomizationFormText = "item1"
    Me.item1.Location = New System.Drawing.Point(0, 68)
    Me.item1.Name = "item1"
    Me.item1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
    Me.item1.Size = New System.Drawing.Size(269, 2)
    Me.item1.Text = "item1"
    '
    'GridView1
    '
    Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cKEYID, Me.cORDINAL, Me.cUSERNAME, Me.cDATESTAMP, Me.cCOMMENT})
    Me.GridView1.GridControl = Me.grd
    Me.GridView1.Name = "GridView1"
    Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
    Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
    Me.GridView1.OptionsBehavior.Editable = False
    Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
    Me.GridView1.OptionsView.RowAutoHeight = True
    Me.GridView1.OptionsView.ShowGroupPanel = False
    Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.cORDINAL, DevExpress.Data.ColumnSortOrder.Ascending)})
    '
    'cKEYID
    '
    Me.cKEYID.Caption = "KeyId"
    Me.cKEYID.FieldName = "KEYID"
    Me.cKEYID.Name = "cKEYID"
    Me.cKEYID.OptionsColumn.AllowEdit = False
    '
    'cORDINAL
    '
    Me.cORDINAL.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
    Me.cORDINAL.FieldName = "ORDINAL"
    Me.cORDINAL.MinWidth = 10
    Me.cORDINAL.Name = "cORDINAL"
    Me.cORDINAL.OptionsColumn.AllowEdit = False
    Me.cORDINAL.OptionsColumn.ShowCaption = False
    Me.cORDINAL.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
    Me.cORDINAL.Visible = True
    Me.cORDINAL.VisibleIndex = 0
    Me.cORDINAL.Width = 10
    '
    'cUSERNAME
    '
    Me.cUSERNAME.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.cUSERNAME.AppearanceCell.Options.UseFont = True
    Me.cUSERNAME.Caption = "User"
    Me.cUSERNAME.FieldName = "USERNAME"
    Me.cUSERNAME.Name = "cUSERNAME"
    Me.cUSERNAME.OptionsColumn.AllowEdit = False
    Me.cUSERNAME.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.cUSERNAME.Visible = True
    Me.cUSERNAME.VisibleIndex = 1
    Me.cUSERNAME.Width = 94
    '
    'cDATESTAMP
    '
    Me.cDATESTAMP.Caption = "Date"
    Me.cDATESTAMP.DisplayFormat.FormatString = "MM/dd/yyyy"
    Me.cDATESTAMP.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
    Me.cDATESTAMP.FieldName = "DATESTAMP"
    Me.cDATESTAMP.Name = "cDATESTAMP"
    Me.cDATESTAMP.OptionsColumn.AllowEdit = False
    Me.cDATESTAMP.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.cDATESTAMP.Visible = True
    Me.cDATESTAMP.VisibleIndex = 2
    Me.cDATESTAMP.Width = 78
    '
    'cCOMMENT
    '
    Me.cCOMMENT.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.cCOMMENT.AppearanceCell.Options.UseForeColor = True
    Me.cCOMMENT.AppearanceCell.Options.UseTextOptions = True
    Me.cCOMMENT.AppearanceCell.TextOptions.Trimming = DevExpress.Utils.Trimming.None
    Me.cCOMMENT.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.cCOMMENT.Caption = "Comment"
    Me.cCOMMENT.ColumnEdit = Me.RepositoryItemMemoEdit1
    Me.cCOMMENT.FieldName = "MCOMMENT"
    Me.cCOMMENT.Name = "cCOMMENT"
    Me.cCOMMENT.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
    Me.cCOMMENT.Visible = True
    Me.cCOMMENT.VisibleIndex = 3
    Me.cCOMMENT.Width = 570
    '
    'Panel3
    '
    Me.Panel3.BackColor = System.Drawing.Color.White
    Me.Panel3.Controls.Add(Me.Panel11)
    Me.Panel3.Controls.Add(Me.Label3)
    Me.Panel3.Controls.Add(Me.Label2)
    Me.Panel3.Controls.Add(Me.Label1)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel3.Location = New System.Drawing.Point(0, 0)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(785, 49)
    Me.Panel3.TabIndex = 7
    '
    'Panel11
    '
    Me.Panel11.Controls.Add(Me.Label5)
    Me.Panel11.Controls.Add(Me.cboViewType)
    Me.Panel11.Controls.Add(Me.Label4)
    Me.Panel11.Dock = System.Windows.Forms.DockStyle.Right
    Me.Panel11.Location = New System.Drawing.Point(584, 0)
    Me.Panel11.Name = "Panel11"
    Me.Panel11.Size = New System.Drawing.Size(201, 49)
    Me.Panel11.TabIndex = 5
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(9, 5)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(60, 13)
    Me.Label5.TabIndex = 6
    Me.Label5.Text = "View Type:"
    '
    'cboViewType
    '
    Me.cboViewType.EditValue = "Grid"
    Me.cboViewType.Location = New System.Drawing.Point(11, 23)
    Me.cboViewType.Name = "cboViewType"
    Me.cboViewType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cboViewType.Properties.ImmediatePopup = True
    Me.cboViewType.Properties.Items.AddRange(New Object() {"Grid", "Cards"})
    Me.cboViewType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
    Me.cboViewType.Size = New System.Drawing.Size(82, 20)
    Me.cboViewType.TabIndex = 5
    '
    'Label4
    '
    Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
    Me.Label4.Location = New System.Drawing.Point(161, 7)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(34, 34)
    Me.Label4.TabIndex = 4
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(45, 23)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(424, 13)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "Add a comment by typing in the box at the bottom, then click the Add Comment butt" & _
        "on"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.Label2.Location = New System.Drawing.Point(45, 6)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(103, 14)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "Comments Forum"
    '
    'Label1
    '
    Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
    Me.Label1.Location = New System.Drawing.Point(7, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(32, 32)
    Me.Label1.TabIndex = 0
    '
    'llRefresh
    '
    Me.llRefresh.AutoSize = True
    Me.llRefresh.Location = New System.Drawing.Point(128, 8)
    Me.llRefresh.Name = "llRefresh"
    Me.llRefresh.Size = New System.Drawing.Size(45, 13)
    Me.llRefresh.TabIndex = 4
    Me.llRefresh.TabStop = True
    Me.llRefresh.Text = "Refresh"
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.Transparent
    Me.Panel1.Controls.Add(Me.txtComment)
    Me.Panel1.Controls.Add(Me.Panel7)
    Me.Panel1.Controls.Add(Me.Panel6)
    Me.Panel1.Controls.Add(Me.Panel5)
    Me.Panel1.Controls.Add(Me.Panel4)
    Me.Panel1.Controls.Add(Me.Panel2)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 486)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(785, 118)
    Me.Panel1.TabIndex = 6
    '
    'txtComment
    '
    Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtComment.Location = New System.Drawing.Point(6, 6)
    Me.txtComment.Name = "txtComment"
    Me.txtComment.Properties.MaxLength = 2000
    Me.txtComment.Size = New System.Drawing.Size(590, 106)
    Me.txtComment.TabIndex = 0
    '
    'Panel7
    '
    Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
    Me.Panel7.Location = New System.Drawing.Point(596, 6)
    Me.Panel7.Name = "Panel7"
    Me.Panel7.Size = New System.Drawing.Size(6, 106)
    Me.Panel7.TabIndex = 4
    '
    'Panel6
    '
    Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel6.Location = New System.Drawing.Point(6, 0)
    Me.Panel6.Name = "Panel6"
    Me.Panel6.Size = New System.Drawing.Size(596, 6)
    Me.Panel6.TabIndex = 3
    '
    'Panel5
    '
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel5.Location = New System.Drawing.Point(0, 0)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(6, 112)
    Me.Panel5.TabIndex = 2
    '
    'Panel4
    '
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel4.Location = New System.Drawing.Point(0, 112)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(602, 6)
    Me.Panel4.TabIndex = 1
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.lblTextCounter)
    Me.Panel2.Controls.Add(Me.llRefresh)
    Me.Panel2.Controls.Add(Me.btnClose)
    Me.Panel2.Controls.Add(Me.btnAddComment)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
    Me.Panel2.Location = New System.Drawing.Point(602, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(183, 118)
    Me.Panel2.TabIndex = 0
    '
    'lblTextCounter
    '
    Me.lblTextCounter.AutoSize = True
    Me.lblTextCounter.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblTextCounter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblTextCounter.Location = New System.Drawing.Point(6, 8)
    Me.lblTextCounter.Name = "lblTextCounter"
    Me.lblTextCounter.Size = New System.Drawing.Size(61, 14)
    Me.lblTextCounter.TabIndex = 2
    Me.lblTextCounter.Text = "0 of 2000"
    '
    'btnClose
    '
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.Location = New System.Drawing.Point(98, 83)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(75, 23)
    Me.btnClose.TabIndex = 1
    Me.btnClose.Text = "Close"
    '
    'btnAddComment
    '
    Me.btnAddComment.Location = New System.Drawing.Point(4, 83)
    Me.btnAddComment.Name = "btnAddComment"
    Me.btnAddComment.Size = New System.Drawing.Size(87, 23)
    Me.btnAddComment.TabIndex = 0
    Me.btnAddComment.Text = "Add Comment"
    Me.btnAddComment.ToolTip = "F4"
    '
    'Panel8
    '
    Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel8.Location = New System.Drawing.Point(0, 49)
    Me.Panel8.Name = "Panel8"
    Me.Panel8.Size = New System.Drawing.Size(785, 6)
    Me.Panel8.TabIndex = 8
    '
    'Panel9
    '
    Me.Panel9.Controls.Add(Me.lblCardCount)
    Me.Panel9.Controls.Add(Me.lblBottomCardFading)
    Me.Panel9.Controls.Add(Me.lblBottomCardAlphaLevel)
    Me.Panel9.Controls.Add(Me.lblBottomCardScale)
    Me.Panel9.Controls.Add(Me.lblRollAngle)
    Me.Panel9.Controls.Add(Me.lblPitchAngle)
    Me.Panel9.Controls.Add(Me.bottomCardFading)
    Me.Panel9.Controls.Add(Me.endAlpha)
    Me.Panel9.Controls.Add(Me.endSizeScale)
    Me.Panel9.Controls.Add(Me.rollAngle)
    Me.Panel9.Controls.Add(Me.flatFactor)
    Me.Panel9.Controls.Add(Me.cardsCount)
    Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel9.Location = New System.Drawing.Point(0, 55)
    Me.Panel9.Name = "Panel9"
    Me.Panel9.Size = New System.Drawing.Size(6, 431)
    Me.Panel9.TabIndex = 9
    '
    'lblCardCount
    '
    Me.lblCardCount.AutoSize = True
    Me.lblCardCount.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblCardCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblCardCount.Location = New System.Drawing.Point(9, 207)
    Me.lblCardCount.Name = "lblCardCount"
    Me.lblCardCount.Size = New System.Drawing.Size(68, 14)
    Me.lblCardCount.TabIndex = 21
    Me.lblCardCount.Text = "Card Count"
    '
    'lblBottomCardFading
    '
    Me.lblBottomCardFading.AutoSize = True
    Me.lblBottomCardFading.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblBottomCardFading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblBottomCardFading.Location = New System.Drawing.Point(9, 167)
    Me.lblBottomCardFading.Name = "lblBottomCardFading"
    Me.lblBottomCardFading.Size = New System.Drawing.Size(115, 14)
    Me.lblBottomCardFading.TabIndex = 20
    Me.lblBottomCardFading.Text = "Bottom Card Fading"
    '
    'lblBottomCardAlphaLevel
    '
    Me.lblBottomCardAlphaLevel.AutoSize = True
    Me.lblBottomCardAlphaLevel.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblBottomCardAlphaLevel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblBottomCardAlphaLevel.Location = New System.Drawing.Point(9, 129)
    Me.lblBottomCardAlphaLevel.Name = "lblBottomCardAlphaLevel"
    Me.lblBottomCardAlphaLevel.Size = New System.Drawing.Size(142, 14)
    Me.lblBottomCardAlphaLevel.TabIndex = 19
    Me.lblBottomCardAlphaLevel.Text = "Bottom Card Alpha Level"
    '
    'lblBottomCardScale
    '
    Me.lblBottomCardScale.AutoSize = True
    Me.lblBottomCardScale.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblBottomCardScale.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblBottomCardScale.Location = New System.Drawing.Point(9, 91)
    Me.lblBottomCardScale.Name = "lblBottomCardScale"
    Me.lblBottomCardScale.Size = New System.Drawing.Size(108, 14)
    Me.lblBottomCardScale.TabIndex = 18
    Me.lblBottomCardScale.Text = "Bottom Card Scale"
    '
    'lblRollAngle
    '
    Me.lblRollAngle.AutoSize = True
    Me.lblRollAngle.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblRollAngle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblRollAngle.Location = New System.Drawing.Point(9, 55)
    Me.lblRollAngle.Name = "lblRollAngle"
    Me.lblRollAngle.Size = New System.Drawing.Size(60, 14)
    Me.lblRollAngle.TabIndex = 17
    Me.lblRollAngle.Text = "Roll Angle"
    '
    'lblPitchAngle
    '
    Me.lblPitchAngle.AutoSize = True
    Me.lblPitchAngle.Font = New System.Drawing.Font("Tahoma", 9.0!)
    Me.lblPitchAngle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
    Me.lblPitchAngle.Location = New System.Drawing.Point(9, 15)
    Me.lblPitchAngle.Name = "lblPitchAngle"
    Me.lblPitchAngle.Size = New System.Drawing.Size(69, 14)
    Me.lblPitchAngle.TabIndex = 16
    Me.lblPitchAngle.Text = "Pitch Angle"
    '
    'bottomCardFading
    '
    Me.bottomCardFading.EditValue = Nothing
    Me.bottomCardFading.Location = New System.Drawing.Point(12, 184)
    Me.bottomCardFading.Name = "bottomCardFading"
    Me.bottomCardFading.Properties.Maximum = 100
    Me.bottomCardFading.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
    Me.bottomCardFading.Size = New System.Drawing.Size(128, 20)
    Me.bottomCardFading.TabIndex = 15
    '
    'endAlpha
    '
    Me.endAlpha.EditValue = Nothing
    Me.endAlpha.Location = New System.Drawing.Point(12, 146)
    Me.endAlpha.Name = "endAlpha"
    Me.endAlpha.Properties.Maximum = 100
    Me.endAlpha.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
    Me.endAlpha.Size = New System.Drawing.Size(128, 20)
    Me.endAlpha.TabIndex = 14
    '
    'endSizeScale
    '
    Me.endSizeScale.EditValue = 20
    Me.endSizeScale.Location = New System.Drawing.Point(12, 108)
    Me.endSizeScale.Name = "endSizeScale"
    Me.endSizeScale.Properties.Maximum = 100
    Me.endSizeScale.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
    Me.endSizeScale.Size = New System.Drawing.Size(128, 20)
    Me.endSizeScale.TabIndex = 13
    Me.endSizeScale.Value = 20
    '
    'rollAngle
    '
    Me.rollAngle.EditValue = 180
    Me.rollAngle.Location = New System.Drawing.Point(12, 70)
    Me.rollAngle.Name = "rollAngle"
    Me.rollAngle.Properties.Maximum = 360
    Me.rollAngle.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
    Me.rollAngle.Size = New System.Drawing.Size(128, 20)
    Me.rollAngle.TabIndex = 12
    Me.rollAngle.Value = 180
    '
    'flatFactor
    '
    Me.flatFactor.EditValue = 65
    Me.flatFactor.Location = New System.Drawing.Point(12, 32)
    Me.flatFactor.Name = "flatFactor"
    Me.flatFactor.Properties.Maximum = 360
    Me.flatFactor.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
    Me.flatFactor.Size = New System.Drawing.Size(128, 20)
    Me.flatFactor.TabIndex = 11
    Me.flatFactor.Value = 65
    '
    'cardsCount
    '
    Me.cardsCount.EditValue = 15
    Me.cardsCount.Location = New System.Drawing.Point(12, 222)
    Me.cardsCount.Name = "cardsCount"
    Me.cardsCount.Properties.Maximum = 20
    Me.cardsCount.Properties.Minimum = 5
    Me.cardsCount.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
    Me.cardsCount.Size = New System.Drawing.Size(128, 20)
    Me.cardsCount.TabIndex = 10
    Me.cardsCount.Value = 15
    '
    'Panel10
    '
    Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
    Me.Panel10.Location = New System.Drawing.Point(779, 55)
    Me.Panel10.Name = "Panel10"
    Me.Panel10.Size = New System.Drawing.Size(6, 431)
    Me.Panel10.TabIndex = 10
    '
    'CommentsForum
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnClose
    Me.ClientSize = New System.Drawing.Size(785, 604)
    Me.Controls.Add(Me.grd)
    Me.Controls.Add(Me.Panel10)
    Me.Controls.Add(Me.Panel9)
    Me.Controls.Add(Me.Panel8)
    Me.Controls.Add(Me.Panel3)
    Me.Controls.Add(Me.Panel1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "CommentsForum"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Comments Forum"
    CType(Me.CardView1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.layoutViewField_LayoutViewColumn1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.layoutViewField_LayoutViewColumn2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.layoutViewField_LayoutViewColumn3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.layoutViewField_LayoutViewColumn1_1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.item1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.Panel11.ResumeLayout(False)
    Me.Panel11.PerformLayout()
    CType(Me.cboViewType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    CType(Me.txtComment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.Panel9.ResumeLayout(False)
    Me.Panel9.PerformLayout()
    CType(Me.bottomCardFading.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.bottomCardFading, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.endAlpha.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.endAlpha, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.endSizeScale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.endSizeScale, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rollAngle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rollAngle, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.flatFactor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.flatFactor, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cardsCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cardsCount, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddComment As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtComment As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cKEYID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cUSERNAME As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cORDINAL As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cDATESTAMP As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cCOMMENT As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents llRefresh As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTextCounter As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents CardView1 As DevExpress.XtraGrid.Views.Card.CardView
    Friend WithEvents LayoutView1 As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents clUSERNAME As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents slDATESTAMP As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents clCOMMENT As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents lblCardCount As System.Windows.Forms.Label
    Friend WithEvents lblBottomCardFading As System.Windows.Forms.Label
    Friend WithEvents lblBottomCardAlphaLevel As System.Windows.Forms.Label
    Friend WithEvents lblBottomCardScale As System.Windows.Forms.Label
    Friend WithEvents lblRollAngle As System.Windows.Forms.Label
    Friend WithEvents lblPitchAngle As System.Windows.Forms.Label
    Private WithEvents bottomCardFading As DevExpress.XtraEditors.ZoomTrackBarControl
    Private WithEvents endAlpha As DevExpress.XtraEditors.ZoomTrackBarControl
    Private WithEvents endSizeScale As DevExpress.XtraEditors.ZoomTrackBarControl
    Private WithEvents rollAngle As DevExpress.XtraEditors.ZoomTrackBarControl
    Private WithEvents flatFactor As DevExpress.XtraEditors.ZoomTrackBarControl
    Private WithEvents cardsCount As DevExpress.XtraEditors.ZoomTrackBarControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboViewType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents clImage As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents layoutViewField_LayoutViewColumn1 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn2 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn3 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn1_1 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewCard1 As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents item1 As DevExpress.XtraLayout.SimpleSeparator
End Class
