<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.pbStatus = New System.Windows.Forms.ToolStripProgressBar
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExplorer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProxySettings = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWorlds = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWorldDesigner = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenWorld = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveWorld = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveWorldAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImportWorld = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportWorld = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQueries = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQueryWizard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQueryBuilder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPublishedQueries = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDataCubes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWorkbooks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDatasetBuilder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewGridReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewPivotReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenWorkbookPackage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenLocalCacheReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSharedWorkbooks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFavorites = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOlapShares = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForecasts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStartPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenForecast = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForecastGenerate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForecastPriceLists = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForecastUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForecastErrorReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForecastAddItems = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveForecast = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPublishForecast = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEventsSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBooks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewBook = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBookDesigner = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveBook = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFlashReports = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditors = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditorManagement = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditorList = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVMI = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVMIConsole = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAlerts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAlertsConfiguration = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportDataset = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportRun = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportStop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportPackage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReportLog = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuWorlds, Me.mnuQueries, Me.mnuWorkbooks, Me.mnuReport, Me.mnuForecasts, Me.mnuBooks, Me.mnuEditors, Me.mnuVMI, Me.mnuAlerts, Me.mnuWindow})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.mnuWindow
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExplorer, Me.mnuProxySettings, Me.ToolStripSeparator1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuExplorer
        '
        Me.mnuExplorer.Name = "mnuExplorer"
        Me.mnuExplorer.Text = "&Explorer..."
        '
        'mnuProxySettings
        '
        Me.mnuProxySettings.Name = "mnuProxySettings"
        Me.mnuProxySettings.Text = "&Proxy Settings..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "E&xit"
        '
        'mnuWorlds
        '
        Me.mnuWorlds.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWorldDesigner, Me.mnuOpenWorld, Me.mnuSaveWorld, Me.mnuSaveWorldAs, Me.mnuImportWorld, Me.mnuExportWorld})
        Me.mnuWorlds.Name = "mnuWorlds"
        Me.mnuWorlds.Text = "&Worlds"
        '
        'mnuWorldDesigner
        '
        Me.mnuWorldDesigner.Name = "mnuWorldDesigner"
        Me.mnuWorldDesigner.Text = "&World Designer"
        '
        'mnuOpenWorld
        '
        Me.mnuOpenWorld.Name = "mnuOpenWorld"
        Me.mnuOpenWorld.Text = "&Open World..."
        '
        'mnuSaveWorld
        '
        Me.mnuSaveWorld.Name = "mnuSaveWorld"
        Me.mnuSaveWorld.Text = "&Save World"
        '
        'mnuSaveWorldAs
        '
        Me.mnuSaveWorldAs.Name = "mnuSaveWorldAs"
        Me.mnuSaveWorldAs.Text = "Save World &As..."
        '
        'mnuImportWorld
        '
        Me.mnuImportWorld.Name = "mnuImportWorld"
        Me.mnuImportWorld.Text = "&Import World File..."
        '
        'mnuExportWorld
        '
        Me.mnuExportWorld.Name = "mnuExportWorld"
        Me.mnuExportWorld.Text = "&Export World File..."
        '
        'mnuQueries
        '
        Me.mnuQueries.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuQueryWizard, Me.mnuQueryBuilder, Me.mnuPublishedQueries, Me.mnuDataCubes})
        Me.mnuQueries.Name = "mnuQueries"
        Me.mnuQueries.Text = "&Queries"
        '
        'mnuQueryWizard
        '
        Me.mnuQueryWizard.Name = "mnuQueryWizard"
        Me.mnuQueryWizard.Text = "Query &Wizard..."
        '
        'mnuQueryBuilder
        '
        Me.mnuQueryBuilder.Name = "mnuQueryBuilder"
        Me.mnuQueryBuilder.Text = "Query &Builder..."
        '
        'mnuPublishedQueries
        '
        Me.mnuPublishedQueries.Name = "mnuPublishedQueries"
        Me.mnuPublishedQueries.Text = "&Published Queries"
        '
        'mnuDataCubes
        '
        Me.mnuDataCubes.Name = "mnuDataCubes"
        Me.mnuDataCubes.Text = "&Data Cube Management"
        '
        'mnuWorkbooks
        '
        Me.mnuWorkbooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatasetBuilder, Me.mnuNewGridReport, Me.mnuNewPivotReport, Me.mnuOpenWorkbookPackage, Me.mnuOpenLocalCacheReport, Me.mnuSharedWorkbooks, Me.mnuFavorites, Me.mnuOlapShares})
        Me.mnuWorkbooks.Name = "mnuWorkbooks"
        Me.mnuWorkbooks.Text = "W&orkbooks"
        '
        'mnuDatasetBuilder
        '
        Me.mnuDatasetBuilder.Name = "mnuDatasetBuilder"
        Me.mnuDatasetBuilder.Text = "&Dataset Builder..."
        '
        'mnuNewGridReport
        '
        Me.mnuNewGridReport.Name = "mnuNewGridReport"
        Me.mnuNewGridReport.Text = "New &Grid Report"
        '
        'mnuNewPivotReport
        '
        Me.mnuNewPivotReport.Name = "mnuNewPivotReport"
        Me.mnuNewPivotReport.Text = "New &Pivot Report"
        '
        'mnuOpenWorkbookPackage
        '
        Me.mnuOpenWorkbookPackage.Name = "mnuOpenWorkbookPackage"
        Me.mnuOpenWorkbookPackage.Text = "&Open Workbook Package..."
        '
        'mnuOpenLocalCacheReport
        '
        Me.mnuOpenLocalCacheReport.Name = "mnuOpenLocalCacheReport"
        Me.mnuOpenLocalCacheReport.Text = "Open &Local Cache Report..."
        '
        'mnuSharedWorkbooks
        '
        Me.mnuSharedWorkbooks.Name = "mnuSharedWorkbooks"
        Me.mnuSharedWorkbooks.Text = "S&hared Workbooks..."
        '
        'mnuFavorites
        '
        Me.mnuFavorites.Name = "mnuFavorites"
        Me.mnuFavorites.Text = "&Favorites..."
        '
        'mnuOlapShares
        '
        Me.mnuOlapShares.Name = "mnuOlapShares"
        Me.mnuOlapShares.Text = "&Share Workbook..."
        '
        'mnuForecasts
        '
        Me.mnuForecasts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStartPage, Me.mnuOpenForecast, Me.mnuSaveForecast, Me.mnuForecastGenerate, Me.mnuForecastAddItems, Me.mnuForecastPriceLists, Me.mnuForecastUsers, Me.mnuForecastErrorReport, Me.mnuPublishForecast, Me.mnuEventsSetup})
        Me.mnuForecasts.Name = "mnuForecasts"
        Me.mnuForecasts.Text = "Fore&casts"
        '
        'mnuStartPage
        '
        Me.mnuStartPage.Name = "mnuStartPage"
        Me.mnuStartPage.Text = "&Start Page"
        '
        'mnuOpenForecast
        '
        Me.mnuOpenForecast.Name = "mnuOpenForecast"
        Me.mnuOpenForecast.Text = "&Open Forecast..."
        '
        'mnuForecastGenerate
        '
        Me.mnuForecastGenerate.Name = "mnuForecastGenerate"
        Me.mnuForecastGenerate.Text = "&Generate Forecast"
        '
        'mnuForecastPriceLists
        '
        Me.mnuForecastPriceLists.Name = "mnuForecastPriceLists"
        Me.mnuForecastPriceLists.Text = "&Price Lists"
        '
        'mnuForecastUsers
        '
        Me.mnuForecastUsers.Name = "mnuForecastUsers"
        Me.mnuForecastUsers.Text = "&User Management"
        '
        'mnuForecastErrorReport
        '
        Me.mnuForecastErrorReport.Name = "mnuForecastErrorReport"
        Me.mnuForecastErrorReport.Text = "&Error Report"
        '
        'mnuForecastAddItems
        '
        Me.mnuForecastAddItems.Name = "mnuForecastAddItems"
        Me.mnuForecastAddItems.Text = "&Add Items..."
        '
        'mnuSaveForecast
        '
        Me.mnuSaveForecast.Name = "mnuSaveForecast"
        Me.mnuSaveForecast.Text = "Sa&ve Forecast"
        '
        'mnuPublishForecast
        '
        Me.mnuPublishForecast.Name = "mnuPublishForecast"
        Me.mnuPublishForecast.Text = "P&ublish Forecast..."
        '
        'mnuEventsSetup
        '
        Me.mnuEventsSetup.Name = "mnuEventsSetup"
        Me.mnuEventsSetup.Text = "E&vents Setup..."
        '
        'mnuBooks
        '
        Me.mnuBooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewBook, Me.mnuBookDesigner, Me.mnuSaveBook, Me.mnuFlashReports})
        Me.mnuBooks.Name = "mnuBooks"
        Me.mnuBooks.Text = "&Performance Books"
        '
        'mnuNewBook
        '
        Me.mnuNewBook.Name = "mnuNewBook"
        Me.mnuNewBook.Text = "&New Performance Book..."
        '
        'mnuBookDesigner
        '
        Me.mnuBookDesigner.Name = "mnuBookDesigner"
        Me.mnuBookDesigner.Text = "Performance Book &Designer..."
        '
        'mnuSaveBook
        '
        Me.mnuSaveBook.Name = "mnuSaveBook"
        Me.mnuSaveBook.Text = "&Save Performance Book"
        '
        'mnuFlashReports
        '
        Me.mnuFlashReports.Name = "mnuFlashReports"
        Me.mnuFlashReports.Text = "&Flash Reports"
        '
        'mnuEditors
        '
        Me.mnuEditors.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditorManagement, Me.mnuEditorList})
        Me.mnuEditors.Name = "mnuEditors"
        Me.mnuEditors.Text = "&Editors"
        '
        'mnuEditorManagement
        '
        Me.mnuEditorManagement.Name = "mnuEditorManagement"
        Me.mnuEditorManagement.Text = "&Generic Editor Management"
        '
        'mnuEditorList
        '
        Me.mnuEditorList.Name = "mnuEditorList"
        Me.mnuEditorList.Text = "&Editor List..."
        '
        'mnuVMI
        '
        Me.mnuVMI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVMIConsole})
        Me.mnuVMI.Name = "mnuVMI"
        Me.mnuVMI.Text = "&VMI"
        '
        'mnuVMIConsole
        '
        Me.mnuVMIConsole.Name = "mnuVMIConsole"
        Me.mnuVMIConsole.Text = "&VMI Console"
        '
        'mnuAlerts
        '
        Me.mnuAlerts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlertsConfiguration})
        Me.mnuAlerts.Name = "mnuAlerts"
        Me.mnuAlerts.Text = "&Alerts"
        '
        'mnuAlertsConfiguration
        '
        Me.mnuAlertsConfiguration.Name = "mnuAlertsConfiguration"
        Me.mnuAlertsConfiguration.Text = "&Alerts Configuration"
        '
        'mnuReport
        '
        Me.mnuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReportDataset, Me.mnuReportRun, Me.mnuReportSave, Me.mnuReportStop, Me.mnuReportPrintPreview, Me.mnuReportExport, Me.mnuReportImport, Me.mnuReportPackage, Me.mnuReportLog})
        Me.mnuReport.Name = "mnuReport"
        Me.mnuReport.Text = "&Report"
        '
        'mnuReportDataset
        '
        Me.mnuReportDataset.Name = "mnuReportDataset"
        Me.mnuReportDataset.Text = "&Dataset..."
        '
        'mnuReportRun
        '
        Me.mnuReportRun.Name = "mnuReportRun"
        Me.mnuReportRun.Text = "&Run"
        '
        'mnuReportSave
        '
        Me.mnuReportSave.Name = "mnuReportSave"
        Me.mnuReportSave.Text = "&Save Workbook..."
        '
        'mnuReportStop
        '
        Me.mnuReportStop.Name = "mnuReportStop"
        Me.mnuReportStop.Text = "S&top"
        '
        'mnuReportPrintPreview
        '
        Me.mnuReportPrintPreview.Name = "mnuReportPrintPreview"
        Me.mnuReportPrintPreview.Text = "Print Pre&view..."
        '
        'mnuReportExport
        '
        Me.mnuReportExport.Name = "mnuReportExport"
        Me.mnuReportExport.Text = "E&xport Report File..."
        '
        'mnuReportImport
        '
        Me.mnuReportImport.Name = "mnuReportImport"
        Me.mnuReportImport.Text = "&Import Report File..."
        '
        'mnuReportPackage
        '
        Me.mnuReportPackage.Name = "mnuReportPackage"
        Me.mnuReportPackage.Text = "Create Workbook &Package..."
        '
        'mnuReportLog
        '
        Me.mnuReportLog.Name = "mnuReportLog"
        Me.mnuReportLog.Text = "Job &Log..."
        '
        'mnuWindow
        '
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Text = "Wi&ndow"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.pbStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 706)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1024, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbStatus
        '
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(150, 16)
        Me.pbStatus.Visible = False
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1024, 728)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Query Designer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbStatus As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProxySettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWorlds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWorldDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenWorld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveWorld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveWorldAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportWorld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportWorld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQueries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQueryWizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQueryBuilder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPublishedQueries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataCubes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWorkbooks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatasetBuilder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewGridReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewPivotReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenWorkbookPackage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenLocalCacheReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSharedWorkbooks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavorites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOlapShares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForecasts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStartPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenForecast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForecastGenerate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForecastPriceLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForecastUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForecastErrorReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForecastAddItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveForecast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPublishForecast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEventsSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBooks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBookDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveBook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlashReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditorManagement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditorList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVMIConsole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlerts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlertsConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportDataset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportPackage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportLog As System.Windows.Forms.ToolStripMenuItem
End Class
