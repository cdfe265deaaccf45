' Holds the designer-declared half of a DevExpress XtraForm for a data-source wizard, which is
' split across partial class files. The WithEvents fields are the wizard control, its pages and
' their controls: database-type radio buttons, server and credential inputs, catalog, table and
' field pickers, and a SQL memo. The private fields are connection, table and field state for the
' class's other code. Dispose releases the designer's component container before handing off to
' the base form.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Diagnostics.CodeAnalysis

Imports System.Data.Odbc
Imports System.Data.OleDb

''' <summary>
''' Wizard to create a database connection. This includes the connect string itself
''' as well as the tables or fields (as app required) within the database to bring
''' into the system.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GenericDataSourceWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, not from a finalizer, and only
        ' when the designer created one; with no components it stays Nothing, and the check stops
        ' a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on every path, including finalization, so the base XtraForm always releases
        ' its own handle and child controls after the container is gone.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents, so Handles clauses in the class can bind to it;
    ''' assigning a new instance to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    ''' <summary>
    ''' Each WizardPage field below is a page hosted by this wizard control.
    ''' </summary>
    Friend WithEvents Wizard1 As VIS.Gui.Wizard.Wizard
    Friend WithEvents DBTypePage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These radio buttons, together with rdoAccess, rdoExcel and rdoMySQL further down, are the
    ''' database-type choices on DBTypePage.
    ''' </summary>
    Friend WithEvents rdoOLEDB As System.Windows.Forms.RadioButton
    Friend WithEvents rdoODBC As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOracle As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMSSQL As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Holds the server, driver, user name, password, catalog and extra-parameter inputs for
    ''' server-based connections.
    ''' </summary>
    Friend WithEvents ConnectionInfoPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ddFavs As ScrewTurn.DropDownPanel
    Friend WithEvents Dbf As DBFavoritesBookshelf.DBFavorites
    Friend WithEvents txtCatalog As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnViewConnectString As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' This is a plain WinForms ComboBox, unlike the DevExpress ComboBoxEdit used for
    ''' cboOfficeVersion.
    ''' </summary>
    Friend WithEvents cboDrivers As System.Windows.Forms.ComboBox
    Friend WithEvents txtOtherParams As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOtherParams As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDriver As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SelectDBPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents lstCatalogs As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblDatabase As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit3 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents SelectTablesPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents txtFilter As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstTables As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblSelectTableViewSheet As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTableCount As System.Windows.Forms.Label
    Friend WithEvents FinishedPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Header1 As VIS.Gui.Wizard.Header
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rdoAccess As System.Windows.Forms.RadioButton
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Holds the file-based inputs: the file name and its picker button, an Office version choice,
    ''' the Excel header and mixed-type column options, and a database password.
    ''' </summary>
    Friend WithEvents FileConnectionPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents btnSelectFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtOfficeFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit6 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents llViewFileBasedConnectString As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboOfficeVersion As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkExcelHasColumnHeaders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkReadIntermixedColumnsAsText As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SelectFieldsPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnRemoveAllFld As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneFld As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllFld As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneFld As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' slFields and alFields are plain WinForms ListBoxes. The four select and remove buttons and
    ''' the move up and down buttons beside them act on these lists.
    ''' </summary>
    Friend WithEvents slFields As System.Windows.Forms.ListBox
    Friend WithEvents alFields As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnShowAllTables As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblQuery As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSQLStatement As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtAccessDatabasePassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDatabasePassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnMoveDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMoveUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llPreviewTheData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llExpandSQLWindow As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Holds rdoAutoOrSupplySQL, a RadioGroup with a fixed set of choices; the SQL memo, query
    ''' builder and preview buttons are separate controls.
    ''' </summary>
    Friend WithEvents TableOrQuery As VIS.Gui.Wizard.WizardPage
    Friend WithEvents rdoAutoOrSupplySQL As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnQueryBuilder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblFinishedDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFinished As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoMySQL As System.Windows.Forms.RadioButton
    Friend WithEvents llManageParameters As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' The fields below are private and get no initializer here, so the reference-typed ones start
    ''' as Nothing until the class's other code assigns them.
    ''' </summary>
    Private m_ConnectString As String
    Private m_ConnectionType As ConnectionTypes
    ''' <summary>
    ''' m_Tables and m_SelectedTables share the TableCollection type, so moving a table between them
    ''' needs no conversion.
    ''' </summary>
    Private m_Tables As BrasaZa.DatabaseClasses.TableCollection
    ''' <summary>
    ''' m_Catalogs, m_OrigTablesList and m_Parameters are untyped ArrayLists, so their elements come
    ''' back as Object and must be cast on read.
    ''' </summary>
    Private m_Catalogs As ArrayList
    Private m_DisplayServer As String
    Private m_SelectedTables As BrasaZa.DatabaseClasses.TableCollection
    ''' <summary>
    ''' As a Boolean field, this starts as False until it is assigned.
    ''' </summary>
    Private m_Status As Boolean
    Private m_OrigTablesList As ArrayList

    '' this is a generic collection used to store the available fields so it can show information
    '' about the records...be it columns or attributes/elements, etc.
    Private m_AvailableFields As FileStructureCollection

    ''' <summary>
    ''' This field holds a LocalDataSourceObject from the BrasaZa.DatabaseClasses namespace, the
    ''' same namespace as the table collections above.
    ''' </summary>
    Private m_LocalDataObject As BrasaZa.DatabaseClasses.LocalDataSourceObject

    Private m_PreferredSQLSyntax As String

    Private m_Parameters As ArrayList

    ''' <summary>
    ''' Because the event is Public, code outside the form can attach handlers of the
    ''' ManageParametersClickEventHandler delegate type. Only code inside this class can raise it,
    ''' with RaiseEvent, and nothing happens if no handler is attached.
    ''' </summary>
    Public Event ManageParametersClick As ManageParametersClickEventHandler
End Class
