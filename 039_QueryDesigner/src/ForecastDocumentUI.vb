' Designer-side half of the forecast document form: an XtraForm whose toolbar items, chart tab
' pages, chart control, context menu and timer are declared here, together with the private state
' the rest of the class works on. Dispose releases the designer component container and then the
' base form. The private fields hold the connection, the pivot grid, the forecast definition and
' generator, price list data, lookup tables and the history and forecast DataTables. The public
' events let a listener respond to progress updates, wizard requests, menu changes and
' DoExceleration requests.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraTab
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns


Imports System.Drawing
Imports System.Drawing.Printing

Imports BrasaZa.BaseControls
Imports RSIUIControls
Imports FPLibClassLib
Imports System.ComponentModel

Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on the explicit Dispose path (disposing True), not during
        ' finalization, and it is skipped when no components were ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so the form's own window resources are released even
        ' when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any part of this partial class attach handlers to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents pnlChartTabsTop As System.Windows.Forms.Panel
    ''' <summary>
    ''' Tab control whose tpTrend, tpYearOverYear and tpDynamic pages are declared just below.
    ''' </summary>
    Friend WithEvents ChartViewTabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpTrend As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpYearOverYear As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpDynamic As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlChartTop As System.Windows.Forms.Panel
    Friend WithEvents Chart As DevExpress.XtraCharts.ChartControl
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PostLoadTimer As System.Windows.Forms.Timer
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' Toolbar edit item for price lists, declared next to repPriceLists, a combo box repository
    ''' editor.
    ''' </summary>
    Friend WithEvents cboPriceLists As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repPriceLists As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents btnExcelLikeCustomizationForm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnWizard As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStickyNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBestFitPivotGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCopyImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnChartOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarMenuChartPalette As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnChartTypes As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' The buttons from btnBar through btnSpline3D each name one chart series view type, including
    ''' the 3D variants.
    ''' </summary>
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
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' Track bar item for chart transparency, declared next to the transp Byte field below.
    ''' </summary>
    Friend WithEvents tbChartTransparency As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    ''' <summary>
    ''' Paired buttons to add or subtract decimal places.
    ''' </summary>
    Friend WithEvents btnAddDecimals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSubtractDecimals As DevExpress.XtraBars.BarButtonItem

    'this will be the document holder of business rules
    Private m_ConnObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_AppSeparator As String
    Private m_IsConnected As Boolean
    Private printSys As PrintingSystem
    Private printComp As PrintableComponentLink
    ''' <summary>
    ''' Pivot grid of the custom MyPivotGridControl type, declared as a field rather than a
    ''' WithEvents designer control, so Handles clauses cannot attach to it.
    ''' </summary>
    Private grd As MyPivotGridControl
    Private m_DataTable As DataTable
    Private Def As ForecastDefinition

    'looped out grid values
    'the system holds a dual set for mix and match forecasting
    'the forecast in the actuals table (aka the query table) is the final out
    'the intermediate column dataset is what allows the user to mix a tweak data
    'get unmixed once you specify a switch method of loop out, we then move over to the forecast table for
    'the final crunch
    Private fgen As ForecastGeneratorRw
    ''' <summary>
    ''' Price list helper object; m_PriceListId and m_IsLoadPriceList below hold the selected id and
    ''' a loading flag.
    ''' </summary>
    Private m_PriceList As PriceListFunctions
    Private m_PriceListId As String
    Private m_IsLoadPriceList As Boolean
    Private m_LastErrorText As String
    ''' <summary>
    ''' Color fields are value types, so they start as Color.Empty until assigned.
    ''' </summary>
    Private m_SkinDarkColor As System.Drawing.Color
    Private m_TotalLinesColor As System.Drawing.Color
    Private m_CalcFlag As Boolean
    ''' <summary>
    ''' Integer counters start at 0 when the form is created.
    ''' </summary>
    Private AllocCounter As Integer
    Private GridRowCounter As Integer
    Private m_UseWhitePrintView As Boolean
    ''' <summary>
    ''' As a Byte, transp can only hold 0 to 255, and VB's default overflow checking throws if a
    ''' larger value is assigned.
    ''' </summary>
    Private transp As Byte
    ''' <summary>
    ''' Boolean flags such as m_IsLoadingFlag, m_CalcFlag and m_Busy start as False.
    ''' </summary>
    Private m_IsLoadingFlag As Boolean
    ''' <summary>
    ''' Hashtable fields are Nothing until created, and adding a key that is already present with
    ''' Add throws, so callers must check before adding.
    ''' </summary>
    Private m_AllocLookup As Hashtable


    Private m_AdjustmentLookup As Hashtable  'same adjustments can be applied to various destination columns
    '      so there can be more than one cell in the info area
    '      we need to check everytime if we added an adjustment        
    Public Const AdjustmentPrefix As String = "   > "
    Public Const AllocationAdjText As String = "Allocation Adjustment"
    ''' <summary>
    ''' Forecast and plain date bucket tables are kept separately; m_DateBucketFieldIndex below
    ''' holds an Integer index.
    ''' </summary>
    Private m_ForecastDateBucketList As Hashtable
    Private m_DateBucketList As Hashtable
    Private m_CellAttr As CellAttributes
    Private m_DateBucketFieldIndex As Integer
    Private m_DataSlices As ForecastDataSlicesFunctions

    ''' <summary>
    ''' Owner name and ownership flag stored together with m_Busy.
    ''' </summary>
    Private m_ForecastOwner As String
    Private m_IsOwner As Boolean
    Private m_Busy As Boolean


    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private m_AlreadyAskedToSaveFlag As Boolean
    ''' <summary>
    ''' History and the three forecast variants (base, optimistic, pessimistic) are held as separate
    ''' DataTables, each Nothing until assigned.
    ''' </summary>
    Private dtForecast As DataTable
    Private dtHistory As DataTable
    Private dtOptiForecast As DataTable
    Private dtPessForecast As DataTable

    ''' <summary>
    ''' Public name shared with other code that refers to the default view.
    ''' </summary>
    Public Const DefaultViewName As String = "Default"


    ''' <summary>
    ''' Raising these events notifies only the handlers attached at that moment; if none are
    ''' attached, RaiseEvent does nothing.
    ''' </summary>
    Public Event UpdateMainProgress As UpdateMainProgressEventHandler
    Public Event RunWizard As RunWizardEventHandler
    Public Event UpdateMainInterfaceMenuOptions As UpdateMainInterfaceMenuOptionsEventHandler
    Public Event DoExceleration As DoExcelerationEventHandler

End Class
