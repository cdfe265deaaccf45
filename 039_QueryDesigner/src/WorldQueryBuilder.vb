' Declares the state of a Windows Forms user control that drives a tabbed query wizard. The class
' is partial and marked designer-generated, so it holds only fields, constants and events.
' Designer-created controls cover the grids, trees, combo boxes, buttons and tab pages of each
' step. Private fields carry the control's working state: the web-service handle, the query and
' dataset documents, the latest plain and pivoted result tables, runtime parameters, run-as
' identity and loading flags. Two public events let the host react to the save-and-run and
' save-and-close buttons.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports NorteVo.LanreVex
Imports System.Windows.Forms
Imports QueryDesigner.Documents.QueryDocument
Imports QueryDesigner.Documents
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Imports RSI.FPLib
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports QueryDesigner.Dialogs
Imports DevExpress.XtraTreeList

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents, so code elsewhere in this partial class can bind
    ''' handlers with Handles clauses, and other code in the same assembly can reach the controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WorldDirImages As System.Windows.Forms.ImageList
    Friend WithEvents cWorlds As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tpEasyConditions1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpEasyConditions2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpFinished As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtSelectedWorldPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSelectedWorld As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblLogo As System.Windows.Forms.Label
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents cScroller As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents SelectFiltersTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cFilterOn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents btnSaveAndRunButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveAndCloseButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ConditionsGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents ConditionsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblQueryProperties As System.Windows.Forms.Label
    Friend WithEvents btnQueryProperties As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpPivotData As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents lblPivotConfiguration As System.Windows.Forms.Label
    Friend WithEvents lblSelectPivotColumn As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cboPivotFields As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PivotPreviewGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvPivotData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents chkDoPostPivoting As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnPivotPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ProgressBar2 As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents llAdvancedPivotOptions As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a thread-pool thread. Any control updates from
    ''' that work belong in ProgressChanged or RunWorkerCompleted, which the component raises on the
    ''' thread that started it.
    ''' </summary>
    Friend WithEvents bwInitWS As BackgroundWorker
    Friend WithEvents pnlResultsMessage As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblResultsMessage As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch labels and
    ''' panels directly.
    ''' </summary>
    Friend WithEvents ResultsMessageTimer As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuPivotTab As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuExportPivotData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyPivotDataToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents lblPostDateFormat As System.Windows.Forms.Label
    Friend WithEvents cboPostDateFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkSingleSelection As DevExpress.XtraEditors.CheckEdit

    '
    'Attributes
    '
    Private ws As LanreVexWebServices
    Private xDoc As ERDocument
    Private xQuery As QueryDocument
    Private m_ParentDataset As DatasetDocument
    Private m_QueryParent As Object
    Private m_WebServiceDescriptor As String
    Private m_UseCompression As Boolean
    Private m_AppSeparator As String
    Private m_CurWorldPath As String
    Private m_Location As SourceLocale
    Private m_LastQueryResults As DataTable   'The most recent query results
    Private m_LastPivotedQueryResults As DataTable   'The most recent pivoted query results
    ''' <summary>
    ''' The Hashtable is untyped, so keys and values come back as Object and must be cast when read.
    ''' </summary>
    Private m_WorldsUserCanAccess As Hashtable
    Private m_ResultsMessageText As String


    '
    'Consts for various fields
    '
    Private Const BOOL_FIELD = 9
    Private Const BINARY_FIELD = 10
    Private Const CALENDAR_FIELD = 11
    Private Const CALC_FIELD = 16

    'Page constants - ***These are in order in which they appear on the tabstrip***
    Public Const INVALID_PAGE = -1
    ''' <summary>
    ''' The values run without gaps from 0 to 11. INVALID_PAGE is -1, outside that range, so it
    ''' cannot collide with a real page. Inserting a tab means renumbering every constant after it
    ''' to keep the tabstrip order.
    ''' </summary>
    Public Const SELECT_WORLD_PAGE = 0
    Public Const SELECT_FIELDS_PAGE = 1
    Public Const CALCULATED_COLUMNS_PAGE = 2
    Public Const CONDITIONS_PAGE = 3
    Public Const EASY_CONDITIONS1_PAGE = 4
    Public Const EASY_CONDITIONS2_PAGE = 5
    Public Const SORTING_PAGE = 6
    Public Const VIEW_SQL_PAGE = 7
    Public Const VIEW_RESULTS_PAGE = 8
    Public Const PROPERTIES_PAGE = 9
    Public Const PIVOT_PAGE = 10
    Public Const FINISHED_PAGE = 11

    ''' <summary>
    ''' Public fields with no property wrapper, so any holder of the control can change them without
    ''' notice. LastPage is Nothing until something assigns it.
    ''' </summary>
    Public WizardMode As QueryBuildModes
    Public LastPage As XtraTabPage


    'Allows for passing parameter values into a query when launched from an application
    Private m_RuntimeParameters As BSParametersCollection
    Private m_RunAsUserId As Integer
    Private m_RunAsUserName As String
    Private WorldSuperTip As SuperToolTip
    Private m_HideSortingTab As Boolean
    Private m_BuildPivotTable As Boolean

    'ZENTAVIO integration 
    Private m_RunViaZENTAVIO As Boolean
    Private m_DownloadZENTAVIOLog As Boolean
    Private m_DatasetDescription As String

    ''' <summary>
    ''' Both flags start as False and stay so until code sets them.
    ''' </summary>
    Private m_InInitializePivotTab As Boolean
    Private m_IsLoading As Boolean

    ''' <summary>
    ''' Because SQLEditor is WithEvents, assigning a new instance detaches handlers from the
    ''' previous one and attaches them to the new one. Setting it to Nothing removes them.
    ''' </summary>
    Private WithEvents SQLEditor As DorbeTo.DorbeToControl
    Private WithEvents ViewerThread As System.Threading.Thread

    ''' <summary>
    ''' A Color structure, so until assigned it holds Color.Empty rather than a real color.
    ''' </summary>
    Private m_CurrentBackColor As Color

    ''' <summary>
    ''' The delegate types fix each event's signature. Hosts subscribe with AddHandler or a Handles
    ''' clause, and nothing fires if no handler is attached.
    ''' </summary>
    Public Event SaveAndRunClickEvent As SaveAndRunClickEventEventHandler
    Public Event SaveAndCloseClickEvent As SaveAndCloseClickEventEventHandler

End Class
