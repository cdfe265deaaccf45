Namespace QueryDesignObjects
Partial Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnSpline3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuChartPalette As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnCopyChartToClipboard As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnConfigureChart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFunctions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowTotalsFar As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowTotalsNear As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnDataItemsInColumnArea As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnDataItemsInRowArea As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents HeaderImages As System.Windows.Forms.ImageList
    Friend WithEvents btnChartTransparency As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents tbChartTransparency As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents LoadingPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLoadingCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSelectedCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnTotalCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrandTotalCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddStickyNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnWorkbookProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlReportTitle As System.Windows.Forms.Panel
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblHeader2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHeader1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBestFitColumns As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDollars As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCommas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddDecimals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSubtractDecimals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAlert As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddToFavorites As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TheGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnColorEvenRows As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnColorOddRows As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ColumnMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditColumnHeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormatDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFormattingToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AlignDataToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
