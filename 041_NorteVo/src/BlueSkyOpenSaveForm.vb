' Declares the designer-side part of a DevExpress XtraForm: its disposal logic, the control and
' menu fields it wires up, the public events it exposes and the private state it keeps. Controls
' are held in WithEvents fields so that handlers declared with Handles clauses attach to them
' automatically. The Dispose override releases the designer's component container before handing
' off to the base form. The private fields hold dialog configuration, the current user, path
' pieces, metadata and drag state, all starting at their type defaults until assigned.
Imports System.IO
Imports System.IO.Path
Imports System.Web.Services.Protocols
Imports NorteVo.DateControlHelper
Imports NorteVo.Parsers
Imports NorteVo.DataProviders
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Container
Imports System.Drawing.Drawing2D
Imports NorteVo.Caching
Imports NorteVo.BlueSkyExcel
Imports NorteVo.ExceptionGlobals
Imports NorteVo.LanreVex

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call (disposing True) releases the container, and only when one
        ' was created; the Is Nothing test avoids a NullReferenceException on a form that never
        ' added components.
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the XtraForm still releases its own handle and child
        ' controls even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object moves any Handles-clause
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnShare As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Sep2ToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearCacheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSharedReportsTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSharedClearCache As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVersioningSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVersioning As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateNewVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVersionControlDialog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToFavoritesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region " Events "

    ''' <summary>
    ''' Callers subscribe with AddHandler or a WithEvents field; each delegate type fixes the
    ''' arguments a subscriber receives.
    ''' </summary>
    Public Event OpenFile As OpenFileEventHandler
    Public Event DeleteFile As DeleteFileEventHandler
    Public Event DeleteApplicationFile As DeleteApplicationFileEventHandler
    Public Event ShareEvent As ShareEventEventHandler
    Public Event ClearCacheEvent As ClearCacheEventEventHandler

#End Region

#Region " Variables "

    ''' <summary>
    ''' A GridHitInfo records which grid view element lies under a given point, so this field can
    ''' carry that result between calls.
    ''' </summary>
    Private downHitInfo As GridHitInfo
    Private m_DialogType As DialogTypes
    Private m_WebServiceURL As String
    Private m_CurrentArea As ServerAreas
    Private m_CurrentServerName As String
    ''' <summary>
    ''' A class-level Dim has Private access by default, so this field is as hidden as its Private
    ''' neighbours.
    ''' </summary>
    Dim m_AppSeparator As String
    Private m_ServerOS As String
    Private m_UseCompression As Boolean

    Private m_DirTreeObj As GetDirectoryTree
    Private m_BSDirectory As BlueSkyDirectoryNode
    Private m_CurUserId As Integer
    Private m_CurUserName As String
    Private m_IsUserASysAdmin As Boolean
    Private m_BlueSkyHome As String

    '2 types of file names will be returned.  The full path, including the local machine's physical
    'disk drives.  Such as C:\My Documents folder\...  And the path without the physical local
    'disk drive.  Such as \BlueSkyInt\Documents and Settings\username\My Documents\...
    Private m_FullPath As String
    Private m_RelativePath As String
    Private m_RelativePathWithFileName As String
    Private m_FileName As String
    Private m_FileNameNoExtension As String
    Private m_Directory As String

    Private m_ShowAreaSelection As Boolean
    Private m_MyOrSharedArea As MyOrSharedAreas
    Private m_ApplicationName As String
    Private m_ApplicationArea As ApplicationAreas
    Private m_ApplicationIsUserSpecific As Boolean
    Private m_ApplicationAllowSharing As Boolean
    Private m_InInitForm As Boolean
    ''' <summary>
    ''' These are non-generic Hashtables, so keys and values come back as Object and readers must
    ''' cast them.
    ''' </summary>
    Private m_WorldsDesignerCanAccess As Hashtable
    Private m_QueriesDesignerCanAccess As Hashtable
    Private m_PerformanceBooksDesignerCanAccess As Hashtable
    Private m_DataTable As DataTable
    Private m_IgnoreEnterKey As Boolean
    Private m_FolderJustAdded As Boolean
    Private m_ItemJustDeleted As Boolean
    Private m_MetadataDS As DataSet
    Private m_MetadataLoadingComplete As Boolean
    Private m_MetadataHT As Hashtable
    Private m_ConfigureForSharedOnly As Boolean
    Private m_ConfigureForCalledFromAdministrator As Boolean
    ''' <summary>
    ''' Boolean fields start as False, so every one of these Show flags stays off until some code
    ''' sets it.
    ''' </summary>
    Private m_ShowDelete As Boolean
    Private m_ShowFavorites As Boolean
    Private m_ShowClearCache As Boolean
    Private m_ShowNewFolder As Boolean
    Private m_ShowSharedWorkbooksTab As Boolean
    Private m_ShowContextMenu As Boolean

    ''' <summary>
    ''' This field and m_DragFromNode start as Nothing, so any use must follow an assignment or
    ''' check for Nothing first.
    ''' </summary>
    Private ws As LanreVexWebServices
    Private m_Status As Boolean
    Private m_DragFromNode As DevExpress.XtraTreeList.Nodes.TreeListNode

#End Region

End Class
