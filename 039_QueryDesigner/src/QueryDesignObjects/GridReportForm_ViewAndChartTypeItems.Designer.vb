Namespace QueryDesignObjects
Partial Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BottomFullPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ViewTabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpDefault As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Chart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents ViewContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRenameView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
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
    Friend WithEvents btnTotalsFormatting As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnShowColumnHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowHorizontalLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnShowVerticalLines As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnExport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbExportToExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportToText As DevExpress.XtraBars.BarButtonItem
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
End Class
End Namespace
