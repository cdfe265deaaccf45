' Declares the designer-managed half of a DevExpress XtraForm. It holds context-menu items for
' column header alignment, fonts, back colors, gradient modes, subtotal functions and progress-bar
' display, plus bar items for price lists, forecast display, run modes and an editor button.
' Alongside these controls it keeps private state fields and a few public stream and string fields
' that the rest of the class can share. It exposes nine events through which the form notifies
' whoever subscribes. Its only behaviour is disposal, which releases the component container
' before handing off to the base form.
Imports System.IO
Imports System.Data.SqlClient
Imports BrasaZa
Imports BrasaZa.Utility
Imports System.Xml.XPath
Imports ICSharpCode.SharpZipLib.Zip
Imports ELDENIA.IBIS.CRWizard
Imports ELDENIA.IBIS.CRWizard.Framework
Imports System.Windows.Forms
Imports QueryDesigner.OptionsForm
Imports QueryDesigner.Documents
Imports VIS.VISUtils

Namespace QueryDesignObjects
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Container for designer-created components. If it was never assigned it is Nothing, which is
    ''' why Dispose tests it before releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets methods with Handles clauses subscribe to them. Assigning a
    ''' new instance to a field moves those handlers to the new object and detaches them from the
    ''' old one.
    ''' </summary>
    Friend WithEvents AlignColumnHeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeftToolStripMenuItemHeader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterToolStripMenuItemHeader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightToolStripMenuItemHeader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyRowDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppearancesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeaderFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnBackcolor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnBackcolor2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GradientModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnGradientModeHorz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnGradientModeVert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnGradientModeNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents btnForecastWizard As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowFooter As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SubTotalsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyTotalsSUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyTotalsAVG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyTotalsNONE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyTotalsCOUNT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyTotalsMIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyTotalsMAX As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' In DevExpress bars, a BarEditItem shows an in-place editor defined by a repository item,
    ''' such as the RepositoryItemComboBox and RepositoryItemTextEdit fields declared here. Editor
    ''' settings and list contents therefore belong on a repository item rather than on the bar item
    ''' itself.
    ''' </summary>
    Friend WithEvents cboPriceLists As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repPriceLists As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents cboShowForecastIn As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repShowForecastIn As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDisplayAsProgressBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearProgressBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSummation As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents cboRunModes As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repRunModesEdit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents btnShowEditor As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Until another member of the class sets them, these Booleans are False and the object fields
    ''' are Nothing. Code reading them must therefore allow for the unset state, for example a
    ''' Nothing stopwatch or dialog.
    ''' </summary>
    Private m_ConfigureForDemandPlanning As Boolean
    Private m_ChartDateMeasurement As GridReportForm.ChartDateMeasurements
    Private m_PriceListFunctions As PriceListFunctions
    Private m_IsLoadPriceList As Boolean
    Private m_IsLoadForecastMeasure As Boolean
    Private m_ufDetailView As DevExpress.XtraGrid.Views.Grid.GridView
    Private m_lfDetailView As DevExpress.XtraGrid.Views.Grid.GridView
    Private m_ConfigureForDataSet As Boolean
    Private m_CurUserName As String
    Private m_IsLoading As Boolean
    Private m_InLoadingWorkbook As Boolean
    Private m_OpenType As GridReportForm.OpenTypes
    Private p As System.Drawing.Point
    Private curTab As DevExpress.XtraTab.XtraTabPage
    Private TheFontDialog As System.Windows.Forms.FontDialog
    Private TheColorDialog As System.Windows.Forms.ColorDialog
    Private printSys As DevExpress.XtraPrinting.PrintingSystem
    Private printComp As DevExpress.XtraPrinting.PrintableComponentLink
    Private m_CurrentView As String
    ''' <summary>
    ''' As public fields, any holder of the form can read or replace these streams and strings
    ''' without going through a property. Nothing here creates or disposes the streams.
    ''' </summary>
    Public CurrentChartMemoryImageJPG As System.IO.MemoryStream
    Public CurrentGridMemoryImageJPG As System.IO.MemoryStream
    Public CurrentWorkbookPath As String
    Public CurrentServerName As String
    Public RunModeOptions As String
    ''' <summary>
    ''' Byte restricts this value to 0 through 255. With default integer overflow checking,
    ''' assigning 256 or -1 raises an OverflowException instead of wrapping.
    ''' </summary>
    Private transp As Byte
    Private LOAD_KEY As String
    Private defaultRangeX As DevExpress.XtraCharts.AxisRange
    Private defaultRangeY As DevExpress.XtraCharts.AxisRange
    ''' <summary>
    ''' A non-generic Hashtable stores keys and values as Object. Looking up an absent key returns
    ''' Nothing rather than throwing, so callers must cast results and check for Nothing.
    ''' </summary>
    Private m_ErroredFunctions As System.Collections.Hashtable
    Private m_Properties As PivotGridAppearanceProperties
    Private m_AlreadyAskedToSaveFlag As Boolean
    Private SkinColor As System.Drawing.Color
    Private lockChanges As Boolean
    Private m_OverrideLocalConnection As DBInstance.DatabaseClasses.ConnectionObject
    Private m_Scope As GridReportForm.ScopeTypes
    Private m_StopWatch As System.Diagnostics.Stopwatch
    Private m_GridLinesColor As System.Drawing.Color
    Private m_UseWhitePrintView As Boolean
    Private m_HideAllChartingFlag As Boolean
    Private m_IsScheduled As Boolean
    Private m_IsToolbarVisible As Boolean
    Private m_CancelledClose As Boolean
    Private m_CloseMe As Boolean
    Private m_EditorRuntime As GenericEditorRuntime

    ''' <summary>
    ''' Each event's signature comes from its named delegate type. RaiseEvent on an event with no
    ''' subscribers does nothing, so the form can raise these whether or not a host has attached
    ''' handlers.
    ''' </summary>
    Public Event UpdateWorkbookInfoTree As GridReportForm.UpdateWorkbookInfoTreeEventHandler
    Public Event SyncReportInfo As GridReportForm.SyncReportInfoEventHandler
    Public Event SaveEvent As GridReportForm.SaveEventEventHandler
    Public Event RunWorkbookEvent As GridReportForm.RunWorkbookEventEventHandler
    Public Event UpdateScheduledIcon As GridReportForm.UpdateScheduledIconEventHandler
    Public Event RunForecastWizard As GridReportForm.RunForecastWizardEventHandler
    Public Event UpdateMainStatus As GridReportForm.UpdateMainStatusEventHandler
    Public Event ReloadForecast As GridReportForm.ReloadForecastEventHandler
    Public Event UpdateRunningIcons As GridReportForm.UpdateRunningIconsEventHandler

    ''' <summary>
    ''' Makes the debugger step over this method rather than into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. Managed components are released in
        ' that case and not during finalization, when they may already have been collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must still run when the container is Nothing, because it releases the
        ' form's own window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
