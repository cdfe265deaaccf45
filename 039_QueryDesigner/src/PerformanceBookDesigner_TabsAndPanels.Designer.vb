Partial Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pToolbar As System.Windows.Forms.Panel
    Friend WithEvents pTabs As System.Windows.Forms.Panel
    Friend WithEvents PbDesignerPanel As CyroVia.CustomControls.DesignerPanel
    Friend WithEvents buffer As System.Windows.Forms.Label
    Friend WithEvents pBottom As System.Windows.Forms.Panel
    Friend WithEvents pBottomRight As System.Windows.Forms.Panel
    Friend WithEvents pTopRight As System.Windows.Forms.Panel
    Friend WithEvents pBottomLeft As System.Windows.Forms.Panel
    Friend WithEvents pTopLeft As System.Windows.Forms.Panel
    Friend WithEvents tabsRight As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabsLeft As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage5 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAddTab As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteTab As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAddReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnWebPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage4 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage6 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lstReports As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblPieChart As System.Windows.Forms.Label
    Friend WithEvents lblBarChart As System.Windows.Forms.Label
    Friend WithEvents lblLineChart As System.Windows.Forms.Label
    Friend WithEvents lblDataGrid As System.Windows.Forms.Label
    Friend WithEvents pToolbarLeft As System.Windows.Forms.Panel
    Friend WithEvents pToolbarHeader As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMoveTabLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveTabRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteThisTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRenameTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator

End Class
