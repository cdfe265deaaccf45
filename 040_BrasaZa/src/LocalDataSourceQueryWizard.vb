Imports VIS.Gui.Wizard
Imports System.io

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LocalDataSourceQueryWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method with a Handles clause naming these fields receive their events.
    ''' Assigning a new instance to a field moves those handlers to it, and while a field is Nothing
    ''' no handler is attached.
    ''' </summary>
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    ''' <summary>
    ''' The VIS.Gui.Wizard namespace is imported at the top, so Wizard, WizardPage and Header could
    ''' be written unqualified, but these declarations qualify them fully anyway.
    ''' </summary>
    Friend WithEvents Wizard1 As VIS.Gui.Wizard.Wizard
    Friend WithEvents DBTypePage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' rdoOLEDB through rdoMSSQL, and rdoAccess and rdoExcel further down, are plain WinForms
    ''' RadioButtons. Only the buttons that share one parent container exclude each other
    ''' automatically.
    ''' </summary>
    Friend WithEvents rdoOLEDB As System.Windows.Forms.RadioButton
    Friend WithEvents rdoODBC As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOracle As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMSSQL As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ConnectionInfoPage As VIS.Gui.Wizard.WizardPage
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ddFavs As ScrewTurn.DropDownPanel
    Friend WithEvents Dbf As DBFavoritesBookshelf.DBFavorites
    Friend WithEvents txtCatalog As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnViewConnectString As System.Windows.Forms.LinkLabel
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
    ''' slFields and alFields are standard WinForms ListBoxes, not DevExpress ListBoxControls like
    ''' lstCatalogs and lstTables, so their items and selections use the System.Windows.Forms API.
    ''' </summary>
    Friend WithEvents slFields As System.Windows.Forms.ListBox
    Friend WithEvents alFields As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnShowAllTables As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnApply As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' A DevExpress RadioGroup holds all of its choices as items in a single control, and the
    ''' chosen one is read through SelectedIndex or EditValue.
    ''' </summary>
    Friend WithEvents rdoAutoOrSupplySQL As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblQuery As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSQLStatement As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtAccessDatabasePassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDatabasePassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnMoveDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMoveUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llPreviewTheData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llExpandSQLWindow As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' Class-level Dim fields are Private and start uninitialized: reference fields are Nothing,
    ''' m_Status is False, and the enum fields hold the value zero until they are assigned.
    ''' </summary>
    Dim m_ConnectString As String
    Dim m_ConnectionType As ConnectionTypes
    ''' <summary>
    ''' m_Tables and m_SelectedTables share the TableCollection type. Each must be assigned before
    ''' any member is called on it, or a NullReferenceException follows.
    ''' </summary>
    Dim m_Tables As DatabaseClasses.TableCollection
    ''' <summary>
    ''' m_Catalogs and m_OrigTablesList are untyped ArrayLists, so their items are stored as Object
    ''' and must be cast when read back.
    ''' </summary>
    Dim m_Catalogs As ArrayList
    Dim m_DisplayServer As String
    Dim m_SelectedTables As DatabaseClasses.TableCollection
    Dim m_Status As Boolean
    Dim m_OrigTablesList As ArrayList
    Dim m_AvailableFields As FileStructureCollection

    ''' <summary>
    ''' m_LocalDataObject and m_WizardType start as Nothing and zero, so any code reading them first
    ''' has to run after they are set.
    ''' </summary>
    Dim m_LocalDataObject As DatabaseClasses.LocalDataSourceObject
    Dim m_WizardType As WizardTypes

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. components
        ' can be Nothing if no component was ever added to the container, which is why it is
        ' checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether disposing is True or False, so the form's own handle and
        ' child controls are released on both paths, after the container.
        MyBase.Dispose(disposing)
    End Sub

End Class
