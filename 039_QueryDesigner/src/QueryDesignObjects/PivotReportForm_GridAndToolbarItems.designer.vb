Namespace QueryDesignObjects
Partial Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BottomFullPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ViewTabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpDefault As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grd As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents Chart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents ViewContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRenameView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grdMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuGridFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents lblStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbFormat As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents bbExceptionHighlighting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuChangeColumnHeader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnTotalsFormatting As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnShowColumnGrandTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowColumnTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowRowGrandTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowRowTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowColumnHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowRowHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowDataHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowFilterHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowHorizontalLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowVerticalLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowGrandTotalsForSingleValues As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowCustomTotalsForSingleValues As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowTotalsForSingleValues As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnExport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbExportToExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToText As DevExpress.XtraBars.BarButtonItem

End Class
End Namespace
