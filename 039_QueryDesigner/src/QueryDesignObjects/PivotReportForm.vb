' Holds the designer-generated state of a pivot-grid report window: a partial class deriving from
' XtraForm whose WithEvents fields hold toolbar buttons, context-menu items, layout controls and
' editor repository items, next to private and public fields for the report, its view, printing,
' images and flags, and six public events. Every control field is WithEvents, so a method anywhere
' in the class that names one in a Handles clause is wired when the field is assigned. Reassigning
' such a field detaches those handlers from the old instance and attaches them to the new one. The
' public fields and the events are the form's surface to outside code, which reads or sets the
' fields directly and subscribes to the events.
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports CyroVia.UIHelpers

Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects.QueryObjects
Imports QueryDesigner.QueryDesignObjects.QueryObjects.Operators
Imports QueryDesigner.QueryDesignObjects.QueryObjects.Expressions
Imports QueryDesigner.QueryDesignObjects.QueryObjects.Tables
Imports QueryDesigner.QueryDesignObjects.QueryObjects.Joins

Imports DorbeTo

Imports System.IO
Imports System.Windows.Forms
Imports System.ComponentModel

Imports ELDENIAPivotMapping
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid

Imports DevExpress.XtraPrinting
Imports VIS.VISUtils
Imports ICSharpCode.SharpZipLib.Zip
Imports Aspose.Cells

Namespace QueryDesignObjects
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are plain ToolStripMenuItem objects, so they appear to the user only once a ToolStrip
    ''' or ContextMenuStrip holds them in its Items collection.
    ''' </summary>
    Friend WithEvents btnHeaderLeftAligned As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHeaderCenterAligned As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHeaderRightAligned As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name this field is a ToolStripSeparator, so it only draws a divider; it cannot
    ''' be checked or carry a submenu. The same holds for the other numbered ToolStripMenuItem
    ''' fields typed as separators.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' BarButtonItem fields raise ItemClick rather than Click, so their handlers must use that
    ''' event.
    ''' </summary>
    Friend WithEvents btnAddStickyNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnWorkbookProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RemoveFormattingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlReportTitle As System.Windows.Forms.Panel
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lblHeader2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHeader1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Bar items show on screen only when linked into a bar or menu; declaring them here does not
    ''' place them.
    ''' </summary>
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBestFitColumns As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDollars As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCommas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddDecimals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSubtractDecimals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAlert As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddToFavorites As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExcelLikeCustomizationForm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AggregationTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each aggregation choice is its own ToolStripMenuItem with no built-in radio grouping, so
    ''' checking one leaves the other eight as they were unless code clears them.
    ''' </summary>
    Friend WithEvents mnuAggrTypeSUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeAVG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeMIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeMAX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeCount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeStdDev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeStdDevP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeVar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggrTypeVarP As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Images in an ImageCollection are looked up by index or key, so reordering the collection
    ''' changes what any index-based lookup returns.
    ''' </summary>
    Friend WithEvents AlternateImages As DevExpress.Utils.ImageCollection
    Friend WithEvents btnRemoveFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSetAsProgressBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveProgressBar As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A repository item is an editor template that many cells or bar items can share, so changing
    ''' its properties changes every place that uses it.
    ''' </summary>
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents repRunModes As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    ''' <summary>
    ''' The value of a BarEditItem lives in EditValue, and its editor is whichever repository item
    ''' is set as its Edit; two run-mode repository items of different kinds are declared just above
    ''' and below.
    ''' </summary>
    Friend WithEvents cboRunModes As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repRunModesEdit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents lblSummation As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' A BarCheckItem flips Checked on each click and raises CheckedChanged, which suits an on/off
    ''' option.
    ''' </summary>
    Friend WithEvents btnUseCompactHierarchy As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnBar3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFilterLists As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCustomGrouping As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LeftAllColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterAllColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RightAllColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPIGraphicsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPINone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPICylinders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIFaces As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIGauges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIRoadSigns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIShapes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIThermometer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPITrafficLights As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIVarianceArrow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIReversedCylinders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIReversedGauges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIReversedThermometers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIStandardArrows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIStatusArrows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKPIReversedStatusArrows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnShowEditor As DevExpress.XtraBars.BarButtonItem

#Region " Member Variables "
    ''' <summary>
    ''' Being Private, the report object is reachable from outside only through members of this
    ''' class.
    ''' </summary>
    Private m_Report As BlueSkyOlapReport
    Private m_CurUserName As String

    ''' <summary>
    ''' Boolean fields start as False, so both flags read as not loading until code sets them.
    ''' </summary>
    Private m_IsLoading As Boolean
    Private m_InLoadingWorkbook As Boolean

    Private m_OpenType As OpenTypes

    Private p As System.Drawing.Point

    Private curTab As DevExpress.XtraTab.XtraTabPage

    Private printSys As DevExpress.XtraPrinting.PrintingSystem
    Private printComp As DevExpress.XtraPrinting.PrintableComponentLink

    Private m_CurrentView As String
    Private m_CurrentViewObject As BlueSkyOlapReportView

    ''' <summary>
    ''' These MemoryStream fields are Public and start as Nothing, so a reader must test for
    ''' Nothing; a stream already read must have its Position set back to 0 before it is read again.
    ''' </summary>
    Public CurrentChartMemoryImageJPG As MemoryStream
    Public CurrentGridMemoryImageJPG As MemoryStream

    Public CurrentWorkbookPath As String

    Public CurrentServerName As String
    Public RunModeOptions As String

    Public CurrentCustomSortField As DevExpress.XtraPivotGrid.PivotGridField

    ''' <summary>
    ''' A Byte holds 0 to 255, so with overflow checks on, assigning 256 raises OverflowException
    ''' instead of wrapping to 0.
    ''' </summary>
    Private transp As Byte

    Private LOAD_KEY As String

    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private declarations
    ''' around it.
    ''' </summary>
    Dim defaultRangeX As AxisRange
    Dim defaultRangeY As AxisRange

    ''' <summary>
    ''' A Hashtable stores keys and values as Object, so readers must cast; its indexer returns
    ''' Nothing for a key that is absent rather than throwing.
    ''' </summary>
    Private m_ErroredFunctions As Hashtable

    Private LastHI As PivotGridHitInfo
    Dim m_Properties As PivotGridAppearanceProperties

    Private m_AlreadyAskedToSaveFlag As Boolean

    ''' <summary>
    ''' The Stopwatch field starts as Nothing and must be created before Start or Elapsed is used.
    ''' </summary>
    Private m_StopWatch As Stopwatch

    ''' <summary>
    ''' Color is a structure whose default is Color.Empty, which reports IsEmpty as True rather than
    ''' being black.
    ''' </summary>
    Private m_GridLinesColor As System.Drawing.Color

    Private m_UseWhitePrintView As Boolean
    Private m_IsScheduled As Boolean

    Private m_IsToolbarVisible As Boolean

    Private m_Scope As Globals.Scopes

    Private m_UseAlternateImages As Boolean

    Private m_CancelledClose As Boolean

    Private m_CloseMe As Boolean

    Private m_EditorRuntime As GenericEditorRuntime

    ''' <summary>
    ''' The filter list is an untyped ArrayList, so each element must be cast when read.
    ''' </summary>
    Private m_CurrentFilters As ArrayList
    Private m_SettingFilters As Boolean

    Private m_OverrideLocalConnection As ConnectionObject
#End Region

#Region " Events "

    ''' <summary>
    ''' Raising any of these events when nothing has subscribed does nothing, so the form runs
    ''' without a listener; subscribers run one after another on the raising thread, in the order
    ''' they subscribed.
    ''' </summary>
    Public Event UpdateWorkbookInfoTree As UpdateWorkbookInfoTreeEventHandler
    Public Event SyncReportInfo As SyncReportInfoEventHandler
    Public Event SaveEvent As SaveEventEventHandler
    Public Event RunWorkbookEvent As RunWorkbookEventEventHandler
    Public Event UpdateScheduledIcon As UpdateScheduledIconEventHandler
    Public Event UpdateRunningIcons As UpdateRunningIconsEventHandler

#End Region

End Class
End Namespace
