' Declares the designer half of a DevExpress XtraForm: the context menu, toolbar buttons, labels,
' timer and filter combo box it binds with WithEvents, plus form-level fields for the current
' book, tab, report, user and color state. The Dispose override releases the components container
' before handing off to the base form's cleanup.
Imports System.ComponentModel
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.Win.UltraWinGrid
Imports ICSharpCode.SharpZipLib.Zip
Imports Infragistics.Win
Imports RSI.UI
Imports System.Web.Services.Protocols
Imports PBLib.ELDENIA.PerformanceBooks.TabNavigation
Imports PBLib.ELDENIA.PerformanceBooks.Reports
Imports System.Data.SQLite


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new instance to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents ReportsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddReport2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMoveReportUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveReportDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCurrentReport As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnConfigDropDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PageFilterList As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLineBar As System.Windows.Forms.Label
    Friend WithEvents btnBookProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnRoles As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RunAsUserDropDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnRefreshAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnReportProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDataFormats As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClearPageFilterList As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBookFilters As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCurrentBookFilter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblLearnMore As System.Windows.Forms.Label
    Friend WithEvents btnDefineReportColors As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' These String fields stay Nothing until assigned, so code that reads them before then gets
    ''' Nothing rather than an empty string.
    ''' </summary>
    Dim m_WebServiceURL As String
    Dim m_WebServerBase As String
    Dim m_WebProviderBase As String
    Dim m_AppSeparator As String
    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Dim m_PerfBookId As Integer
    Dim m_PerfBookName As String
    Dim m_Tabs As PBLib.ELDENIA.PerformanceBooks.PBTabNavigation
    Dim m_Reports As PBLib.ELDENIA.PerformanceBooks.PBReport
    ''' <summary>
    ''' TabNavigation.report and Reports.report are different types that share a short name, so both
    ''' fields need fully qualified type names.
    ''' </summary>
    Dim m_CurTabReport As PBLib.ELDENIA.PerformanceBooks.TabNavigation.report
    Dim m_CurTabReportIndex As Integer
    Dim m_CurReport As PBLib.ELDENIA.PerformanceBooks.Reports.report
    Dim m_CurReportId As Integer

    'dropdown variables
    ''' <summary>
    ''' Holds a reference to a DataTable, or Nothing until assigned. Changes made through
    ''' another reference to the same table show up here too.
    ''' </summary>
    Dim m_DropDownObjectData As DataTable

    'Roles stuff
    Dim m_Users As Hashtable
    ''' <summary>
    ''' Starts as False until set.
    ''' </summary>
    Dim m_IsNewBookFlag As Boolean
    ''' <summary>
    ''' The current user and the run-as user are kept in separate fields so they can hold different
    ''' ids.
    ''' </summary>
    Dim m_CurUserId As Integer
    Dim m_RunQueryAsUserId As Integer

    Dim m_CurrentBookFilterProfile As Integer

    'Colors
    Dim m_CurrentBackColor As System.Drawing.Color
    ''' <summary>
    ''' Color is a structure, so these fields start as Color.Empty rather than Nothing.
    ''' </summary>
    Dim m_DarkColor As System.Drawing.Color

    ''' <summary>
    ''' Stays Nothing until a tab page is assigned.
    ''' </summary>
    Dim m_RightClickedTabPage As XtraTabPage

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips components.Dispose when the container was never created, and the disposing
        ' check limits this to explicit disposal rather than finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether disposing is True or False, so the form's own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
