Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraTab
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms

Partial Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnViewOptions As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnShowTotalsFar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowTotalsNear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDataItemsInColumnArea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDataItemsInRowArea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowColumnGrandTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowColumnTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowRowGrandTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowRowTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnShowAllHeaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnHideAllHeaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowColumnHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowRowHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowDataHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowFilterHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowHorizontalLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowVerticalLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowTotalsFarB As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowTotalsNearB As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnDataItemsInColumnAreaB As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnDataItemsInRowAreaB As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnRemoveFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnExportToExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToHTML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnHideChart As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents tpMixedSeries As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlChartShowOptions As System.Windows.Forms.Panel
    Friend WithEvents chkShowOptimisticPessimistic As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowHistory As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowForecast As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboChartMeasure As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pg As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemTextEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents lblSummation As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HighlightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveHighlightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CommentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkCustomPainting As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkCustomCalcs As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents cboCustomers As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repCustomers As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents btnRefreshAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
