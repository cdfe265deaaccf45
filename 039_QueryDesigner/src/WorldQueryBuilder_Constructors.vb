' Builds the query-builder user control in one of two ways: with no world path and the web-service
' source location, or with a world path and location given by the caller. Both constructors run
' the same steps in the same order. They build the designer controls, create the query document
' from the parent object, and create and set up the SQL editor. They then reset the run-as
' identity, runtime parameters and wizard state, and hide several optional controls.
Imports PelreTo.CommClientLib
Imports FPLibClassLib
Imports System.ComponentModel
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports System.Threading
Imports Microsoft.VisualBasic.ControlChars
Imports QueryDesigner.Controls
Imports DorbeTo
Imports VIS.VISQueryWorkerEngine
Imports VIS.VISDataWorkerEngine
Imports VIS.Classes
Imports QueryDesigner.ce.classes
Imports QueryDesigner.SharedFunctions
Imports VIS
Imports RSI.DesignerControls
Imports RSI.DesignerControls.SortOrderEditor

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

    Public Sub New(ByRef QueryParent As Object)
        InitializeComponent()
        ' The parent is stored first because the query document on the next line is built from it.
        m_QueryParent = QueryParent
        xQuery = New QueryDesigner.Documents.QueryDocument(m_QueryParent)
        SQLEditor = New DorbeTo.DorbeToControl
        ' This runs only after SQLEditor already holds a new editor instance.
        SetupSQLEditors()
        m_RunAsUserId = -1
        m_RunAsUserName = ""
        m_CurWorldPath = ""
        ' With no path supplied, the source is the web service and the world path stays empty.
        m_Location = QueryDesigner.Documents.QueryDocument.SourceLocale.WebService
        m_RuntimeParameters = New BSParametersCollection
        ' These controls exist only after InitializeComponent, which is why that call comes first.
        chkPublish.Visible = False
        lblFieldDescription.Text = ""
        WizardMode = QueryBuildModes.Standard
        m_WorldsUserCanAccess = New Hashtable
        m_ResultsMessageText = "Run the query to preview the data."
        LastPage = tpFinished
        m_IsLoading = False
        m_InInitializePivotTab = False
        lblQueryProperties.Visible = False
        btnQueryProperties.Visible = False
        m_HideSortingTab = True
        lblPostDateFormat.Visible = False
        cboPostDateFormat.Visible = False
        cboPostDateFormat.EditValue = ""
    End Sub

    ''' <summary>
    ''' Initializes exactly as the parameterless constructor does, except that the world path and
    ''' source location come from the caller.
    ''' </summary>
    Public Sub New(ByVal WorldPath As String, ByVal Location As QueryDesigner.Documents.QueryDocument.SourceLocale, ByRef QueryParent As Object)
        InitializeComponent()
        m_QueryParent = QueryParent
        xQuery = New QueryDesigner.Documents.QueryDocument(m_QueryParent)
        SQLEditor = New DorbeTo.DorbeToControl
        SetupSQLEditors()
        m_RunAsUserId = -1
        m_RunAsUserName = ""
        m_CurWorldPath = WorldPath
        m_Location = Location
        m_RuntimeParameters = New BSParametersCollection
        chkPublish.Visible = False
        lblFieldDescription.Text = ""
        WizardMode = QueryBuildModes.Standard
        m_WorldsUserCanAccess = New Hashtable
        m_ResultsMessageText = "Run the query to preview the data."
        LastPage = tpFinished
        m_IsLoading = False
        m_InInitializePivotTab = False
        lblQueryProperties.Visible = False
        btnQueryProperties.Visible = False
        m_HideSortingTab = True
        lblPostDateFormat.Visible = False
        cboPostDateFormat.Visible = False
        cboPostDateFormat.EditValue = ""
    End Sub

End Class
