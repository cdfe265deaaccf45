Namespace QueryDesignObjects
Partial Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnExportToPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToHTML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnChartTypes As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnBar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStackedBar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFullStackedBar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPie As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDoughnut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPoint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStepLine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSpline As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnArea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSplineArea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPie3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDoughnut3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLine3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStepLine3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnArea3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSpline3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuChartPalette As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnCopyChartToClipboard As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnConfigureChart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSummaryVariation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnFunctions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnShowTotalsFar As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowTotalsNear As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnDataItemsInColumnArea As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnDataItemsInRowArea As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents HeaderImages As System.Windows.Forms.ImageList
    Friend WithEvents btnChartTransparency As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents tbChartTransparency As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents LoadingPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLoadingCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnShowAllHeaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnHideAllHeaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAppearanceProperties As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSelectedCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnTotalCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrandTotalCellAppearance As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents HeaderAlignmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
