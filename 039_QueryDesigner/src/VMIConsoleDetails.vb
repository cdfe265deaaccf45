' Declares part of a DevExpress XtraForm: its grid columns, combo-box editors, link labels,
' context menu items and panel, along with the private fields that hold connection, data and
' status state for the form. The Dispose override releases the form's component container before
' handing off to the base form. Every control field is declared WithEvents, so handlers elsewhere
' in the class can attach to them through Handles clauses.
Option Strict On
Option Explicit On 

Imports System.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.GlobalClass
Imports NorteVo.LanreVex

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VMIConsoleDetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''****************************************************************************
    ''Description:  This window has several functions that all revolve around the
    ''    idea of "Consoles".  Although primarily VMI related functionality, the
    ''    group of functions are meant to group like functions into a single
    ''    screen for ease of use.
    ''****************************************************************************

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing is True), not during
        ' finalization. It can be Nothing when no container was ever created for the form.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, after the container cleanup, so the base form always releases its
        ' own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Repository combo-box items act as in-place editors that grid columns can share. Being
    ''' WithEvents, their value and popup events can be handled directly.
    ''' </summary>
    Friend WithEvents repdORIG_DUNS_COMBO As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents repdVMI_LOCATION_COMBO As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents repdITEM_NUMBER_COMBO As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents llShowOnlyInvalidData As System.Windows.Forms.LinkLabel
    Friend WithEvents llShowAllData As System.Windows.Forms.LinkLabel
    Friend WithEvents gcdPROCESS_ACTION As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' The context menu holds three set-to items, an export item and two show-data items, divided
    ''' by two separators. The show-data items sit alongside the two link labels of matching names.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSetToIgnore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetToOverride As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetToReject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportHeaderData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowAllData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowOnlyInvalidData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gcPROCESS_DATE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcIS_NEG_QTY As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcdPROCESS_DATE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lblProcessDateFilter As System.Windows.Forms.Label
    Friend WithEvents lblCounts As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents gcITEM_DESC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcLoadId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcFileLoadedDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcdFileLoadedDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcdLoadDetailId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcdOverwrite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcdLoadId As DevExpress.XtraGrid.Columns.GridColumn

#Region "Member Vars and enums"
    ''' <summary>
    ''' Settings fields: a URL string, an integer timeout and a separator string.
    ''' </summary>
    Private m_WebServiceURL As String
    Private m_Timeout As Integer
    Private m_AppSeparator As String
#End Region

#Region "Local Vars"
    Private ws As LanreVexWebServices
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String
    Private m_IsSysAdmin As Boolean
    Private m_DBConnString As String
    Private m_DBType As String
    Private m_DBDateFormat As String

    'connections
    Private dbi As BrasaZa.DatabaseClasses.DBInstance
    ''' <summary>
    ''' A DbConnection is paired with a separate Boolean flag, so the connected state is tracked as
    ''' its own value rather than read from the connection object.
    ''' </summary>
    Private db As Common.DbConnection
    Private m_IsConnected As Boolean

    'data
    Private m_HeaderDT As DataTable
    ''' <summary>
    ''' Two DataTables are kept, one for header rows and one for detail rows, together with the
    ''' currently selected customer and process date.
    ''' </summary>
    Private m_DetailDT As DataTable
    Private m_CurrentCustomer As String
    Private m_CurrentProcessDate As Date

    Private m_IsLoadingForm As Boolean
    Private m_LockEvents As Boolean

    'class to help with table functions eg. insert/update/delete etc.
    Private tfHeader As BrasaZa.GenericTableEditorFunctions
    ''' <summary>
    ''' Separate helper instances serve the header table and the detail table, so row operations on
    ''' one table don't share state with the other.
    ''' </summary>
    Private tfDetail As BrasaZa.GenericTableEditorFunctions

    Private m_DisplayType As DisplayTypes
    Private m_IsFirstTimeIn As Boolean

    ''' <summary>
    ''' Fixed status strings for the disconnected and connected states.
    ''' </summary>
    Const NOT_CONNECTED_TEXT As String = "Not Connected!"
    Const CONNECTED_TEXT As String = "Connected"

#End Region

End Class
