''' <summary>
''' Shows an editable grid over one database table, a DataTable handed in by the caller, or the
''' result of custom SQL, optionally split into named groups picked from a combo box. The
''' constructor only stores settings and sets which links are visible. Properties such as
''' ConnectionType, Sequences, LoadFromCustomSQL, UserName and StartingGroupValue must be set before
''' the Load event, because Load builds the GenericTableEditorFunctions helper, connects, fills the
''' group list, loads rows and formats the grid, in that order. GridView1_ValidateRow fills defaults
''' and sequence values and rejects duplicate keys against m_KeysHash. That hash is rebuilt on every
''' load. Save hands the whole table to the helper, and closing or switching group first counts
''' pending changes and offers to save them.
''' </summary>
Public Class GenericTableDataEditor

    'types of an incoming data source
    Public Enum SourceTypes
        ''' <summary>
        ''' TableName loads rows through tblFunctions by table name and optional group, DataTable
        ''' binds the caller's RecordSet directly, and SQL loads the text set through
        ''' LoadFromCustomSQL after its placeholders are replaced; RefreshData, SetupGrid and
        ''' ExportDataTableToExcel each branch on this value.
        ''' </summary>
        TableName = 0
        DataTable = 1
        SQL = 2
    End Enum

    ''' <summary>
    ''' Raised after nbNew, nbSaveAs or nbDeleteGroup has created, copied or deleted a group through
    ''' the helper, so a host can refresh anything else that lists the groups.
    ''' </summary>
    Public Event GroupChangeOccurred()
    ''' <summary>
    ''' Raised by Save only when the helper's log does not start with ERROR, and before
    ''' AcceptChanges runs, so a handler still sees the saved rows with their Added, Modified or
    ''' Deleted states.
    ''' </summary>
    Public Event SaveEventFired(ByVal sender As Object)
    ''' <summary>
    ''' Raised from the Finally block of the Load handler, so it fires on the first Load even when
    ''' connecting or loading threw.
    ''' </summary>
    Public Event DoneLoadingEditor()

    Private m_ID As Integer
    ''' <summary>
    ''' Created in the Load handler rather than the constructor, so it is Nothing until the form
    ''' loads and again after CleanUp; the database paths check it or its IsConnected flag before
    ''' use.
    ''' </summary>
    Private tblFunctions As GenericTableEditorFunctions 'this is the internal functions hook to manipulate the table/grid/whatever
    ''' <summary>
    ''' True while LoadLists fills the group combo and while a failed save puts the old group back,
    ''' so cboGroupList_SelectedIndexChanged returns at once instead of prompting and reloading for
    ''' those programmatic changes.
    ''' </summary>
    Private m_LoadingLists As Boolean 'used for blocking where necessary
    ''' <summary>
    ''' The table currently bound to grd, replaced on every LoadData or LoadDataFromSQL call; in
    ''' DataTable mode it is the same object as m_RecordSet. Change counting, key hashing, sequence
    ''' generation and Save all read it.
    ''' </summary>
    Private m_DataTable As DataTable
    Private m_LastLog As String 'last log message
    ''' <summary>
    ''' Name of the group whose rows are loaded, kept so the save prompt can name the group being
    ''' left and so a failed save can set the combo back to it.
    ''' </summary>
    Private m_CurrentGroup As String

    'DB connection object
    Private m_DbConn As ConnectionObject

    Private m_DbDateFormat As String 'date format for saving...

    'used for loading and saving data
    Private m_TableName As String
    Private m_KeyFields As ArrayList
    Private m_GroupByField As String
    ''' <summary>
    ''' Set in the constructor from whether GroupByField is blank; it decides whether loads pass a
    ''' group name, whether LoadLists fills the combo and whether Save stamps new rows with the
    ''' group.
    ''' </summary>
    Private m_UseGroups As Boolean
    Private m_GroupDescName As String 'used to name the groups in labels, defaults to "Group"
    ''' <summary>
    ''' Read only in LoadLists, so StartingGroupValue must be set before Load; when it is blank the
    ''' first combo entry is selected instead.
    ''' </summary>
    Private m_StartingGroupValue As String 'used to specify the group that should be displayed by default

    'you can add a WHERE clause to limit the results from the table
    'e.g.  Client_ID = 1234
    'Make sure you omit the word WHERE
    Private m_WhereClause As String

    Private m_IsReadOnly As Boolean 'if this is true it prevents the saving of the rows
    Private m_HideFields As ArrayList    'If you wish to hide a field, add it here
    Private m_IgnoreFields As ArrayList    'If the underlying database has fields you don't want (or can't save/update) It goes here
    Private m_FieldFormats As ArrayList 'field formatting array list
    Private m_ShowGroupingWindow As Boolean 'if you want the user to be able to drag stuff on top of the grid and group it (can really mess with your brain!)

    Private m_FixedLeftFields As ArrayList   'Fields that you wish to be fixed to the left

    Private m_SourceType As SourceTypes 'type of input source data
    ''' <summary>
    ''' CleanUp disposes this table even though the caller supplied it.
    ''' </summary>
    Private m_RecordSet As DataTable 'This is an incoming datatable used if you do not set SourceType to TABLENAME

    Private m_DefaultValues As GridFieldDefaultValueCollection 'list of default values to put in each new record
    ''' <summary>
    ''' Any listed field that is still null when a row is validated receives the next negative
    ''' sequence value; the collection is also passed to tblFunctions.Save.
    ''' </summary>
    Private m_Sequences As GridFieldSequenceCodeCollection 'list of fields that should be automatically sequenced with a "unique negative value"

    'optional calculated fields
    Private m_ExpressionColumns As ArrayList
    ''' <summary>
    ''' When true, LoadLists puts the literal entry "Show All" first in the combo, and nbSaveAs
    ''' refuses to run while that entry is selected.
    ''' </summary>
    Private m_IncludeALLGroup As Boolean 'if you want the user to be able to select ALL groups, set this to TRUE

    ''' <summary>
    ''' Set by CloseHard; FormClosing then returns at its first step, which skips both the save
    ''' prompt and CleanUp.
    ''' </summary>
    Private m_ClosingHard As Boolean 'used to determine if a hard close should occur
    Private m_AllowAddRows As Boolean 'If set to FALSE, this will cause the read only add rows row to display
    Private m_AllowDeleteRows As Boolean 'if set to FALSE, the delete operation will be disabled

    'Super important, the PK identity field contains a unique index value and is NOT
    'used in a composite key to lookup values.  This field also must be an INT value
    Private m_IdentityColumn As String

    'can be used to load custom self defined SQL 
    Private m_LoadFromSQL As String
    ''' <summary>
    ''' Set during Load when an identity column or at least one sequence field is configured; nbSave
    ''' then reloads after a successful save so rows are re-read instead of keeping the placeholder
    ''' values given in GridView1_ValidateRow.
    ''' </summary>
    Private m_RefreshDataAfterSaveFlag As Boolean

    Private m_CurrentUserName As String
    Private m_CurrentUserId As Integer

    'use webservices instead of calling the database directly
    Private m_ConnectionType As DatabaseConnectionTypeWrapper.ConnectionModes
    Private m_WebServiceURL As String

    'default is 10 minutes
    Private m_TimeoutSeconds As Integer

    'determines if a logfile gets created to show the SQL that was generated from the editor
    Private m_Trace As Boolean
    Private m_DoCleanUpOnClose As Boolean

    ''' <summary>
    ''' Guards the Load handler so its connect-and-load work runs once; it is set in that handler's
    ''' Finally, so a load that threw is not retried on a later Load.
    ''' </summary>
    Private m_AlreadyInitialized As Boolean

    'used to force the color to match other colors in the skin (for messages)
    Private m_SkinDarkColor As Color

    ''' <summary>
    ''' Shared counter for both sequence functions: GetNextNegativeSequence steps it down from 0,
    ''' while GetNextKeySequence overwrites it with a positive value, so both work on the same
    ''' number.
    ''' </summary>
    Private m_Sequence As Integer 'used to generated negative value identity columns

    'contains a hash of primary keys which tells us if a key is unique
    Private m_KeysHash As Hashtable

    ''' <summary>
    ''' Stores the settings and decides which links and group controls are visible, but opens no
    ''' connection; a Nothing IdentityColumn or GroupByField is turned into "" so later Trim calls
    ''' never see Nothing.
    ''' </summary>
    Public Sub New(ByVal DbConn As ConnectionObject, _
                   ByVal DbDateFormat As String, _
                   ByVal SourceType As SourceTypes, _
                   ByVal RecordSet As DataTable, _
                   ByVal TableName As String, _
                   ByVal WHEREClause As String, _
                   ByVal IsReadOnly As Boolean, _
                   ByVal HeaderText As String, _
                   ByVal HeaderDescription As String, _
                   ByVal KeyFields As ArrayList, _
                   ByVal HideFields As ArrayList, _
                   ByVal FixedLeftFields As ArrayList, _
                   ByVal FieldFormats As ArrayList, _
                   ByVal DefaultValues As GridFieldDefaultValueCollection, _
                   ByVal GroupByField As String, _
                   ByVal GroupDescName As String, _
                   ByVal AllowGroupDelete As Boolean, _
                   ByVal AllowNew As Boolean, _
                   ByVal AllowSaveAs As Boolean, _
                   ByVal ShowGroupingWindow As Boolean, _
                   ByVal IdentityColumn As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim strGroupBy As String = ""

        m_CurrentUserId = 0
        m_CurrentUserName = ""

        m_DoCleanUpOnClose = True

        m_AlreadyInitialized = False

        m_ID = 0
        m_RefreshDataAfterSaveFlag = False

        m_LoadingLists = False
        m_LastLog = ""
        m_DbConn = DbConn
        m_DbDateFormat = DbDateFormat

        m_TableName = TableName
        m_KeyFields = KeyFields
        m_GroupByField = GroupByField
        m_GroupDescName = GroupDescName
        m_StartingGroupValue = ""

        m_WhereClause = WHEREClause
        m_IsReadOnly = IsReadOnly
        m_HideFields = HideFields
        ' IgnoreFields, ExpressionColumns, Sequences, custom SQL, connection mode and user details
        ' start empty and are filled only through their properties, which Load and SetupGrid read.
        m_IgnoreFields = Nothing
        m_FieldFormats = FieldFormats
        m_ShowGroupingWindow = ShowGroupingWindow

        m_FixedLeftFields = FixedLeftFields

        m_SourceType = SourceType
        m_RecordSet = RecordSet
        m_DefaultValues = DefaultValues

        m_ExpressionColumns = Nothing
        m_IncludeALLGroup = False

        m_ClosingHard = False
        ' Starts empty; BuildKeysHash replaces it on every LoadData or LoadDataFromSQL, while in
        ' DataTable mode it only ever holds keys added through GridView1_ValidateRow.
        m_KeysHash = New Hashtable
        m_Sequence = 0

        m_AllowAddRows = True
        m_AllowDeleteRows = True

        m_IdentityColumn = IdentityColumn
        If m_IdentityColumn Is Nothing Then m_IdentityColumn = ""
        m_LoadFromSQL = ""
        m_Sequences = Nothing

        m_ConnectionType = DatabaseConnectionTypeWrapper.ConnectionModes.DatabaseDirect
        m_WebServiceURL = ""
        ' 600 seconds; passed to the helper only in Load, so changing TimeoutSeconds after Load
        ' does not reach the helper already created.
        m_TimeoutSeconds = 600 '10 minutes

        m_Trace = False

        Me.lblHeaderText.Text = HeaderText
        Me.lblHeaderDescription.Text = HeaderDescription
        Me.lblGroupByName.Text = GroupDescName

        ' A read-only editor hides Save here, and SetupGrid later also turns off adding, deleting
        ' and editing in the grid.
        If IsReadOnly Then
            Me.nbSave.Visible = False
        Else
            Me.nbSave.Visible = True
        End If

        If AllowNew Then
            Me.nbNew.Visible = True
        Else
            Me.nbNew.Visible = False
        End If

        If AllowSaveAs Then
            Me.nbSaveAs.Visible = True
        Else
            Me.nbSaveAs.Visible = False
        End If

        ' A blank GroupByField switches group mode off and hides the combo, its label and the
        ' delete-group link; AllowGroupDelete only matters when grouping is on.
        If m_GroupByField Is Nothing Then m_GroupByField = ""
        If m_GroupByField.Trim = "" Then
            m_UseGroups = False
            Me.lblGroupByName.Visible = False
            Me.cboGroupList.Visible = False
            Me.NavBarDeleteGroup.Visible = False
        Else
            m_UseGroups = True
            Me.lblGroupByName.Visible = True
            Me.cboGroupList.Visible = True
            If AllowGroupDelete Then
                Me.NavBarDeleteGroup.Visible = True
            Else
                Me.NavBarDeleteGroup.Visible = False
            End If
        End If

        ' Translates the system dark colour through the current skin so the message panel's
        ' background matches the skin in use.
        m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(SystemColors.ControlDark)
        Me.MessagePanel.BackColor = m_SkinDarkColor
        Me.MessagePanel.Visible = False

    End Sub

    ''' <summary>
    ''' Runs the one-time setup in a fixed order: build the helper for direct or web-service mode,
    ''' push user, trace, ignore-field and timeout settings, connect, fill the group combo, load
    ''' data, then format the grid. LoadLists must come before RefreshData because group loads read
    ''' cboGroupList.Text, and SetupGrid must follow it because it finds grid columns by the names
    ''' of the bound table's columns.
    ''' </summary>
    Private Sub GenericTableDataEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            If m_AlreadyInitialized = False Then

                If m_ConnectionType = DatabaseConnectionTypeWrapper.ConnectionModes.DatabaseDirect Then
                    ' Both branches pass 1000 unchanged to the helper and wire UpdateProgress, so
                    ' the helper's progress messages appear in the status label.
                    tblFunctions = New GenericTableEditorFunctions(m_DbConn, 1000, m_TableName, m_KeyFields, m_GroupByField, m_IdentityColumn)
                    AddHandler tblFunctions.UpdateProgress, AddressOf UpdateProgress
                Else
                    tblFunctions = New GenericTableEditorFunctions(m_DbConn, 1000, m_TableName, m_KeyFields, m_GroupByField, m_IdentityColumn, DatabaseConnectionTypeWrapper.ConnectionModes.WebServices, m_WebServiceURL)
                    AddHandler tblFunctions.UpdateProgress, AddressOf UpdateProgress
                End If

                If m_CurrentUserName Is Nothing Then m_CurrentUserName = ""
                ' Tracing always starts off here whatever was set earlier; llTraceToggle_Click is
                ' the only shown way to switch it on.
                m_Trace = False
                tblFunctions.Trace = False
                tblFunctions.UserName = m_CurrentUserName
                tblFunctions.UserId = m_CurrentUserId

                ' The helper receives a copy of the custom SQL with the group placeholder set to
                ' NULL and the user placeholder set to the user name with single quotes doubled,
                ' so ab'c becomes ab''c; LoadDataFromSQL later does its own replacements on the
                ' raw m_LoadFromSQL.
                If m_SourceType = SourceTypes.SQL Then
                    tblFunctions.UseSQLToLoad = True
                    tblFunctions.CustomSQL = m_LoadFromSQL

                    'default to null for now
                    tblFunctions.CustomSQL = tblFunctions.CustomSQL.Replace("<CRP>GROUPVALUE</CRP>", "NULL")
                    tblFunctions.CustomSQL = tblFunctions.CustomSQL.Replace("<CRP>BSAUSER</CRP>", Me.m_CurrentUserName.Replace("'", "''"))
                End If

                If m_IgnoreFields Is Nothing = False Then
                    tblFunctions.IgnoreDatabaseFields = m_IgnoreFields
                End If

                tblFunctions.TimeoutSeconds = m_TimeoutSeconds
                ' Connect must precede LoadLists and RefreshData, because their database reads
                ' check IsConnected and do nothing when it is false.
                tblFunctions.Connect()

                Call LoadLists()

                Call RefreshData()
                Call SetupGrid()

                Me.GridView1.RefreshData()
                Me.GridView1.Focus()

                'if we are using a unique identity put up a message to refresh the data...
                If m_IdentityColumn Is Nothing = False AndAlso m_IdentityColumn.Trim <> "" Then
                    Me.m_RefreshDataAfterSaveFlag = True
                End If

                'same goes for generated sequences too
                If m_Sequences Is Nothing = False AndAlso m_Sequences.Count > 0 Then
                    Me.m_RefreshDataAfterSaveFlag = True
                End If
            End If

        Catch ex As Exception
            ' Any failure, such as a failed connect, is only shown in a message box; the Finally
            ' still marks the editor initialised and raises DoneLoadingEditor.
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
        Finally
            m_AlreadyInitialized = True
            RaiseEvent DoneLoadingEditor()
        End Try

    End Sub
    ''' <summary>
    ''' Unless CloseHard was used, counts pending row changes and asks whether to save. Answering
    ''' Yes and then failing to save cancels the close, while answering No closes and drops the
    ''' changes. CleanUp runs only when the close was not cancelled and DoCleanUpOnClose is true.
    ''' </summary>
    Private Sub GenericTableDataEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim intCountChanges As Integer = 0

        If Me.m_ClosingHard Then Exit Sub

        Try

            If m_DataTable Is Nothing Then Exit Sub

            intCountChanges = CountGridRowChanges()


            If intCountChanges > 0 Then
                Dim rez As NorteVo.bsMsgBox.ReturnValues
                rez = NorteVo.Globals.bsMessageBox("Save Changes?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Save?")
                If rez = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
                    If Save() = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
            ' An exception while counting or saving also keeps the form open, which in turn skips
            ' CleanUp below.
            e.Cancel = True
        End Try

        If m_DoCleanUpOnClose AndAlso e.Cancel = False Then
            Call Me.CleanUp()
        End If


    End Sub

    ''' <summary>
    ''' Releases the helper and every data and grid object. The grid is unbound before its table is
    ''' disposed, then the grid control itself is disposed and a full garbage collection is forced.
    ''' Afterwards the editor cannot load, save or display again, because tblFunctions and grd are
    ''' Nothing. An exception stops the remaining steps without any message.
    ''' </summary>
    Public Sub CleanUp()

        Try

            If Me.tblFunctions Is Nothing = False Then
                Call Me.tblFunctions.Cleanup()
            End If

            Me.tblFunctions = Nothing

            Me.grd.DataSource = Nothing

            If Me.m_DataTable Is Nothing = False Then
                Me.m_DataTable.Dispose()
                Me.m_DataTable = Nothing
            End If

            If Me.m_RecordSet Is Nothing = False Then
                Me.m_RecordSet.Dispose()
                Me.m_RecordSet = Nothing
            End If

            Me.m_LastLog = Nothing
            Me.m_KeysHash = Nothing
            Me.m_KeyFields = Nothing
            Me.m_HideFields = Nothing
            Me.m_IgnoreFields = Nothing
            Me.m_FieldFormats = Nothing
            Me.m_FixedLeftFields = Nothing
            Me.m_DefaultValues = Nothing
            Me.m_Sequences = Nothing
            Me.m_ExpressionColumns = Nothing

            If Me.grd Is Nothing = False Then
                Me.grd.Dispose()
                Me.grd = Nothing
            End If

            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without the unsaved-changes prompt and without CleanUp, because FormClosing returns
    ''' at once when m_ClosingHard is set.
    ''' </summary>
    Public Sub CloseHard()
        m_ClosingHard = True
        Me.Close()
    End Sub

    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal value As Integer)
            m_ID = value
        End Set
    End Property

    Public Property ConnectionType() As DatabaseConnectionTypeWrapper.ConnectionModes
        Get
            Return m_ConnectionType
        End Get
        Set(ByVal value As DatabaseConnectionTypeWrapper.ConnectionModes)
            m_ConnectionType = value
        End Set
    End Property

    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal value As String)
            m_WebServiceURL = value
        End Set
    End Property

    Public Property TimeoutSeconds() As Integer
        Get
            Return m_TimeoutSeconds
        End Get
        Set(ByVal value As Integer)
            m_TimeoutSeconds = value
        End Set
    End Property

    Public Property LoadFromCustomSQL() As String
        Get
            Return m_LoadFromSQL
        End Get
        Set(ByVal value As String)
            m_LoadFromSQL = value
        End Set
    End Property

    Public Property ExpressionColumns() As ArrayList
        Get
            Return m_ExpressionColumns
        End Get
        Set(ByVal value As ArrayList)
            m_ExpressionColumns = value
        End Set
    End Property

    Public Property IncludeALLGroup() As Boolean
        Get
            Return m_IncludeALLGroup
        End Get
        Set(ByVal value As Boolean)
            m_IncludeALLGroup = value
        End Set
    End Property
    Public Property StartingGroupValue() As String
        Get
            Return m_StartingGroupValue
        End Get
        Set(ByVal value As String)
            m_StartingGroupValue = value
        End Set
    End Property

    Public Property GridData() As DataTable
        Get
            Return Me.m_DataTable
        End Get
        Set(ByVal value As DataTable)
            Me.m_DataTable = value
        End Set
    End Property

    Public Property DBDateFormat() As String
        Get
            Return Me.m_DbDateFormat
        End Get
        Set(ByVal value As String)
            Me.m_DbDateFormat = value
        End Set
    End Property

    Public Property AllowAddRows() As Boolean
        Get
            Return m_AllowAddRows
        End Get
        Set(ByVal value As Boolean)
            m_AllowAddRows = value
        End Set
    End Property

    Public Property AllowDeleteRows() As Boolean
        Get
            Return m_AllowDeleteRows
        End Get
        Set(ByVal value As Boolean)
            m_AllowDeleteRows = value
        End Set
    End Property

    Public Property Sequences() As GridFieldSequenceCodeCollection
        Get
            Return m_Sequences
        End Get
        Set(ByVal value As GridFieldSequenceCodeCollection)
            m_Sequences = value
        End Set
    End Property
    Public Property IgnoreFields() As ArrayList
        Get
            Return m_IgnoreFields
        End Get
        Set(ByVal value As ArrayList)
            m_IgnoreFields = value
        End Set
    End Property

    Public Property DoCleanUpOnClose() As Boolean
        Get
            Return m_DoCleanUpOnClose
        End Get
        Set(ByVal value As Boolean)
            m_DoCleanUpOnClose = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_CurrentUserName
        End Get
        Set(ByVal value As String)
            m_CurrentUserName = value
        End Set
    End Property
    Public Property UserId() As Integer
        Get
            Return m_CurrentUserId
        End Get
        Set(ByVal value As Integer)
            m_CurrentUserId = value
        End Set
    End Property

    ''' <summary>
    ''' Uses DataTable.GetChanges, which returns Nothing when no row is added, modified or deleted,
    ''' so the result is False for no table, no changes or any exception; CountGridRowChanges counts
    ''' the same kinds of rows.
    ''' </summary>
    Public Function IsSaveNecessary() As Boolean
        Dim dtb As DataTable
        Dim blnResult As Boolean = False

        Try
            If Me.m_DataTable Is Nothing = False Then
                dtb = Me.m_DataTable.GetChanges()
                If dtb Is Nothing = False AndAlso dtb.Rows.Count > 0 Then
                    blnResult = True
                End If
            End If
        Catch ex As Exception
        Finally
            dtb = Nothing
        End Try

        Return blnResult
    End Function


    ''' <summary>
    ''' A blank or Nothing message hides the arrow and status label, and any other text shows them;
    ''' DoEvents lets the label repaint while a long load, save or export keeps the UI thread busy.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String)
        Try

            If msg Is Nothing Then msg = ""
            If msg.Trim <> "" Then
                Me.lblArrow.Visible = True
                Me.lblStatus.Visible = True
                Me.lblStatus.Text = msg
            Else
                Me.lblArrow.Visible = False
                Me.lblStatus.Visible = False
                Me.lblStatus.Text = "..."
            End If
            Application.DoEvents()
        Catch ex As Exception
            Me.lblArrow.Visible = False
            Me.lblStatus.Visible = False
        Finally
            Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Handler for the helper's UpdateProgress event; only the message is shown and the percentage
    ''' is ignored.
    ''' </summary>
    Private Sub UpdateProgress(ByVal msg As String, ByVal pct As Integer)
        UpdateStatus(msg)
    End Sub

    Public Sub SetCursor(ByVal c As System.Windows.Forms.Cursor)
        Me.Cursor = c
        Me.grd.Cursor = c
    End Sub

    ''' <summary>
    ''' Shows msg on the skin-coloured panel in front of other controls; clicking the message hides
    ''' it again through lblMessage_Click.
    ''' </summary>
    Public Sub ShowMessagePanel(ByVal msg As String)
        Me.lblMessage.Text = msg
        Me.MessagePanel.Visible = True
        Me.MessagePanel.BringToFront()
        Application.DoEvents()
    End Sub

    Public Sub HideMessagePanel()
        Me.lblMessage.Text = ""
        Me.MessagePanel.Visible = False
        Application.DoEvents()
    End Sub

    Private Sub lblMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMessage.Click
        Call HideMessagePanel()
    End Sub

    ''' <summary>
    ''' Shows m_LastLog, the text returned by the last tblFunctions.Save call or "OK" when that call
    ''' returned Nothing, in a modal viewer.
    ''' </summary>
    Private Sub lblHeaderIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeaderIcon.DoubleClick

        If m_LastLog Is Nothing Then m_LastLog = "No Errors"
        Dim tv As New TextViewer
        tv.SetText(Me.m_LastLog)
        tv.ShowDialog()
        tv = Nothing

    End Sub

    ''' <summary>
    ''' Ctrl+S, Ctrl+P and Ctrl+E call the same handlers as the Save, Print and Export links;
    ''' passing Nothing as the link arguments works because none of those handlers reads e.
    ''' </summary>
    Private Sub GenericTableDataEditor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        If e.Control AndAlso e.KeyCode = Keys.S Then
            Call nbSave_LinkClicked(sender, Nothing)
        End If

        If e.Control AndAlso e.KeyCode = Keys.P Then
            Call nbPrint_LinkClicked(sender, Nothing)
        End If

        If e.Control AndAlso e.KeyCode = Keys.E Then
            Call nbExportToExcel_LinkClicked(sender, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Reloads m_DataTable according to the source type. In group mode nothing is loaded while the
    ''' combo text is blank, and m_CurrentGroup follows the combo text. The Finally always resets
    ''' the status and cursor and refreshes grd, even after an exception, which is otherwise
    ''' swallowed.
    ''' </summary>
    Private Sub RefreshData()

        Try

            Me.Cursor = Cursors.WaitCursor

            Call UpdateStatus("Loading...")

            Select Case m_SourceType

                Case SourceTypes.TableName

                    If m_UseGroups Then
                        If Me.cboGroupList.Text.Trim <> "" Then
                            LoadData(Me.cboGroupList.Text)
                            m_CurrentGroup = Me.cboGroupList.Text
                        End If
                    Else
                        ' Without groups LoadData ignores the name and loads by m_WhereClause
                        ' alone; the combo text only ends up in m_CurrentGroup.
                        LoadData(Me.cboGroupList.Text)
                    End If

                Case SourceTypes.SQL

                    If m_UseGroups Then
                        If Me.cboGroupList.Text.Trim <> "" Then
                            Call LoadDataFromSQL(m_LoadFromSQL, Me.cboGroupList.Text)
                            m_CurrentGroup = Me.cboGroupList.Text
                        End If
                    Else
                        Call LoadDataFromSQL(m_LoadFromSQL, "")
                    End If

                Case SourceTypes.DataTable
                    ' Both fields now refer to one table, so grid edits change the caller's
                    ' DataTable itself, and BuildKeysHash is not called for it.
                    m_DataTable = Me.m_RecordSet
                    Me.grd.DataSource = m_DataTable


            End Select

        Catch ex As Exception
            Call UpdateStatus("")
            Me.Cursor = Cursors.Default
        Finally
            Call UpdateStatus("")
            Me.Cursor = Cursors.Default
            Me.grd.RefreshDataSource()
        End Try

    End Sub

    ''' <summary>
    ''' Redraws the view from the current table without reloading anything from the database.
    ''' </summary>
    Public Sub RefreshGrid()
        Me.GridView1.RefreshData()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Applies view options, then per-column settings in order: date formats from metadata or
    ''' column types, hidden fields, hidden PK__ copies, caller field formats with combo editors,
    ''' fixed-left fields, and finally new unbound expression columns. Columns are looked up by
    ''' field name, so this must run after data is bound, and names with no matching column are
    ''' skipped. Any exception ends setup at that point without a message.
    ''' </summary>
    Public Sub SetupGrid()
        Dim col As System.Data.DataColumn

        Dim gridExpColumns As GridExpressionFields
        Dim gridFieldFormat As GridFieldFormat
        Dim strColumnName As String = ""
        Dim f As FileStructure
        Dim gc As DevExpress.XtraGrid.Columns.GridColumn

        Try

            ' Read-only turns off add, delete and edit together; otherwise AllowAddRows and
            ' AllowDeleteRows can only turn their grid option off here, never back on.
            If m_IsReadOnly Then
                Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
                Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
                Me.GridView1.OptionsBehavior.Editable = False
            End If

            If m_IsReadOnly = False Then
                If m_AllowAddRows = False Then
                    Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
                End If
                If m_AllowDeleteRows = False Then
                    Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
                End If
            End If

            Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
            Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
            Me.GridView1.OptionsView.EnableAppearanceOddRow = True
            Me.GridView1.OptionsCustomization.AllowGroup = m_ShowGroupingWindow
            Me.GridView1.OptionsView.ShowGroupPanel = m_ShowGroupingWindow
            Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
            Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
            Me.GridView1.OptionsView.ColumnAutoWidth = False
            Me.GridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom

            ' A missing or blank DbDateFormat falls back to MM/dd/yyyy, and the fallback is stored
            ' in the field, so Save later receives the same format.
            If m_DbDateFormat Is Nothing Then m_DbDateFormat = "MM/dd/yyyy"
            If m_DbDateFormat.Trim = "" Then m_DbDateFormat = "MM/dd/yyyy"

            'handle date field formatting if you used the TABLENAME source type
            'pick it up from the metadata
            If m_SourceType = SourceTypes.TableName Then
                ' In TableName mode the helper's field metadata decides which columns are dates,
                ' matching grid columns by SimpleColumnName; SQL mode gets no automatic date
                ' format in this method.
                If Me.tblFunctions IsNot Nothing AndAlso Me.tblFunctions.Fields Is Nothing = False Then
                    For Each f In Me.tblFunctions.Fields
                        gc = Me.GridView1.Columns(f.SimpleColumnName)
                        If gc Is Nothing = False Then
                            If f.IsDateType Then
                                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                gc.DisplayFormat.FormatString = m_DbDateFormat
                            End If
                            If m_IsReadOnly Then gc.OptionsColumn.AllowEdit = False
                        End If
                    Next
                End If
            End If

            'handle date field formatting if you used the DATATABLE source type
            'pick up the type straight from the assigned datatable as the source for the grid
            If m_SourceType = SourceTypes.DataTable Then
                ' In DataTable mode any column whose DataType is DateTime gets the same date
                ' display format.
                If Me.m_RecordSet Is Nothing = False Then
                    If m_RecordSet.Columns Is Nothing = False Then
                        For Each col In m_RecordSet.Columns
                            gc = Me.GridView1.Columns(col.ColumnName)
                            If gc Is Nothing = False Then
                                If col.DataType Is GetType(System.DateTime) Then
                                    gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                    gc.DisplayFormat.FormatString = m_DbDateFormat
                                End If
                                If m_IsReadOnly Then gc.OptionsColumn.AllowEdit = False
                            End If
                        Next
                    End If
                End If
            End If

            gc = Nothing

            'now we see if we are hiding any columns, the default state of most columns is VISIBLE
            'so add a list of columns to HIDE
            If Me.m_HideFields Is Nothing = False AndAlso Me.m_HideFields.Count > 0 Then
                For Each strColumnName In Me.m_HideFields
                    gc = Me.GridView1.Columns(strColumnName)
                    If gc Is Nothing = False Then
                        gc.Visible = False
                    End If
                Next
            End If

            'always hide the PK fields
            For Each gc In Me.GridView1.Columns
                ' PK__ columns hold the copies of the key fields that GridView1_ValidateRow writes
                ' for new rows, so they are hidden whatever the hide list says.
                If gc.FieldName.StartsWith("PK__") Then gc.Visible = False
            Next
            gc = Nothing

            'handle some field formatting upfront...
            If m_FieldFormats Is Nothing = False AndAlso m_FieldFormats.Count > 0 Then
                ' Each GridFieldFormat overrides what was set above for its column, including
                ' AllowEdit, which is set from IsEditable on every formatted column.
                For Each gridFieldFormat In Me.m_FieldFormats

                    gc = Me.GridView1.Columns(gridFieldFormat.FieldName)
                    If gc Is Nothing = False Then
                        'set formatting
                        If gridFieldFormat.UseFormat Then
                            gc.DisplayFormat.FormatType = gridFieldFormat.FormatType
                            gc.DisplayFormat.FormatString = gridFieldFormat.FormatString
                        End If

                        ' A Nothing caption is replaced on the format object itself, and only a
                        ' non-blank caption replaces the column header.
                        If gridFieldFormat.Caption Is Nothing = True Then gridFieldFormat.Caption = ""
                        If gridFieldFormat.Caption.Trim <> "" Then
                            gc.Caption = gridFieldFormat.Caption
                        End If

                        gc.OptionsColumn.AllowEdit = gridFieldFormat.IsEditable

                        If gc.Width >= 0 Then
                            gc.Width = gridFieldFormat.Width
                        End If

                        'set background and forecolor
                        If gridFieldFormat.BackColor <> Nothing Then
                            gc.AppearanceCell.BackColor = gridFieldFormat.BackColor
                            gc.AppearanceCell.Options.UseBackColor = True
                            gc.AppearanceCell.Options.UseForeColor = True
                            gc.AppearanceCell.Options.UseTextOptions = True
                        End If
                        If gridFieldFormat.BackColor2 <> Nothing Then
                            gc.AppearanceCell.BackColor2 = gridFieldFormat.BackColor2
                        End If
                        If gridFieldFormat.GradientType <> Drawing2D.LinearGradientMode.Horizontal Then
                            gc.AppearanceCell.GradientMode = gridFieldFormat.GradientType
                        End If
                        If gridFieldFormat.ForeColor <> Nothing Then
                            gc.AppearanceCell.ForeColor = gridFieldFormat.ForeColor
                            gc.AppearanceCell.Options.UseForeColor = True
                            gc.AppearanceCell.Options.UseTextOptions = True
                        End If

                        'check to see if we trying to implement a COMBOS OR DROPDOWN?
                        If gridFieldFormat.IsComboList Then
                            'check for SQL first
                            If gridFieldFormat.ComboSQL Is Nothing Then gridFieldFormat.ComboSQL = ""
                            ' An SQL source takes precedence over the in-memory array: the array
                            ' is used only when ComboSQL is blank, and nothing is attached when
                            ' both are empty; both calls allow free typing as well as picking from
                            ' the list.
                            If gridFieldFormat.ComboArray Is Nothing Then gridFieldFormat.ComboArray = New ArrayList
                            If gridFieldFormat.ComboSQL.Trim <> "" Then
                                'check the sql datasource, and see if it returns a valid list for us
                                'if so then create a new editor for the column
                                AttachComboBoxToGridColumn(gc, gridFieldFormat.ComboSQL, True)
                            Else
                                'check the in memory ARRAY SOURCE this is much faster!
                                If gridFieldFormat.ComboArray.Count > 0 Then
                                    AttachComboBoxToGridColumn(gc, gridFieldFormat.ComboArray, True)
                                End If
                            End If
                        End If

                    End If

                Next

                'now we need to handle the top most fields that should be fixed, they should 
                'be available from the grid fields as well
                For Each strColumnName In Me.m_FixedLeftFields
                    ' Fixed-left fields are handled inside the field-format branch, so they take
                    ' effect only when at least one field format was supplied.
                    gc = Me.GridView1.Columns(strColumnName)
                    If gc Is Nothing = False Then
                        gc.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
                    End If
                Next

            End If

            ' Each entry becomes a new unbound column whose value the grid computes from its
            ' Expression; it is read-only and given VisibleIndex 1, next to the first visible
            ' column.
            If m_ExpressionColumns Is Nothing = False Then
                'create a grid expression column for each of these that are passed in
                For Each gridExpColumns In Me.m_ExpressionColumns
                    gc = New DevExpress.XtraGrid.Columns.GridColumn
                    gc.FieldName = gridExpColumns.FieldName
                    gc.UnboundType = gridExpColumns.UnboundColumnType
                    gc.Caption = gridExpColumns.Caption
                    gc.AppearanceCell.BackColor = gridExpColumns.BackColor
                    gc.AppearanceCell.BackColor2 = gridExpColumns.BackColor2
                    gc.AppearanceCell.GradientMode = gridExpColumns.GradientType
                    gc.AppearanceCell.ForeColor = gridExpColumns.ForeColor
                    gc.AppearanceCell.Options.UseBackColor = True
                    gc.AppearanceCell.Options.UseForeColor = True
                    gc.AppearanceCell.Options.UseTextOptions = True
                    gc.Fixed = gridExpColumns.FixedStyle
                    gc.UnboundExpression = gridExpColumns.Expression
                    gc.DisplayFormat.FormatType = gridExpColumns.FormatType
                    gc.DisplayFormat.FormatString = gridExpColumns.FormatString
                    gc.Width = gridExpColumns.Width
                    gc.Visible = True
                    gc.VisibleIndex = 1
                    gc.OptionsColumn.AllowEdit = False

                    Me.GridView1.Columns.Add(gc)

                Next
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs SourceSQL through the helper's database and fills a combo editor with the first column
    ''' of each row, skipping nulls and blank values and ignoring other columns. The editor is
    ''' attached only when the query returns no message and at least one row; a disconnected helper
    ''' changes nothing, and an exception removes any column editor. Example: rows ('A','Option A'),
    ''' (NULL,'x'), ('B','Option B') give the items A and B.
    ''' </summary>
    Private Sub AttachComboBoxToGridColumn(ByRef gc As DevExpress.XtraGrid.Columns.GridColumn, ByVal SourceSQL As String, ByVal TextEditorEnabled As Boolean)

        Dim dt As DataTable = Nothing
        Dim msg As String = ""
        Dim r As DataRow
        Dim rp As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Dim sql As String
        Dim val As String = ""

        If SourceSQL Is Nothing Then SourceSQL = ""
        If SourceSQL.Trim = "" Then Exit Sub

        Try

            If Me.tblFunctions.IsConnected Then

                sql = SourceSQL

                'the sourceSQL is formatted as either:
                '1)   SELECT * FROM TABLE
                '2)   SELECT a value, a DESC Value FROM TABLE ... will display:
                '           A value Option A
                '           B Value Option B
                '           C Value Option C
                dt = Me.tblFunctions.Database.RunQuery(sql, False, msg)

                If msg Is Nothing Then msg = ""
                If msg.Trim = "" Then

                    'build a combo box for inside of the grid column
                    If dt Is Nothing = False AndAlso dt.Rows.Count > 0 Then
                        rp = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
                        ' Standard lets the user type values that are not in the list, while
                        ' DisableTextEditor limits input to the listed items.
                        If TextEditorEnabled Then
                            rp.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                        Else
                            rp.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                        End If

                        For Each r In dt.Rows

                            val = ""
                            If IsDBNull(r(0)) = False Then val = r(0).ToString
                            If val Is Nothing Then val = ""
                            If val.Trim <> "" Then
                                rp.Items.Add(val)
                            End If

                        Next

                        ' Wheel events over the editor go to Combo_MouseWheel, which keeps
                        ' scrolling from changing the cell value.
                        AddHandler rp.MouseWheel, AddressOf Combo_MouseWheel

                        gc.ColumnEdit = rp

                    End If
                End If


            End If

        Catch ex As Exception
            gc.ColumnEdit = Nothing
        Finally
            dt = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Builds the same editor as the SQL overload from SourceArray in its order, skipping Nothing
    ''' entries; an empty or Nothing array leaves the column unchanged, and unlike the SQL overload
    ''' blank strings are kept as items.
    ''' </summary>
    Private Sub AttachComboBoxToGridColumn(ByRef gc As DevExpress.XtraGrid.Columns.GridColumn, ByVal SourceArray As ArrayList, ByVal TextEditorEnabled As Boolean)

        Dim dt As DataTable = Nothing
        Dim msg As String = ""
        Dim rp As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Dim sql As String = ""
        Dim item As String

        If SourceArray Is Nothing Then SourceArray = New ArrayList
        If SourceArray.Count = 0 Then Exit Sub

        Try

            rp = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
            If TextEditorEnabled Then
                rp.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
            Else
                rp.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            End If

            For Each item In SourceArray

                If Not item Is Nothing Then
                    rp.Items.Add(item)
                End If

            Next

            AddHandler rp.MouseWheel, AddressOf Combo_MouseWheel

            gc.ColumnEdit = rp

        Catch ex As Exception
            gc.ColumnEdit = Nothing
        Finally
            dt = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Marks the wheel event as handled so scrolling over the editor does not step through its
    ''' items.
    ''' </summary>
    Private Sub Combo_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        CType(e, DevExpress.Utils.DXMouseEventArgs).Handled = True
    End Sub

    ''' <summary>
    ''' Counts rows whose state is Added, Modified or Deleted, since only Unchanged and Detached are
    ''' excluded; deleted rows stay in Rows until AcceptChanges, which is why they count. Example:
    ''' two edited rows and one deleted row give 3.
    ''' </summary>
    Private Function CountGridRowChanges() As Integer

        Dim iResult As Integer = 0
        Dim rowChk As DataRow

        'we check the changes on the datatable that is tied into
        'the grid
        If Me.m_DataTable Is Nothing = False Then
            For Each rowChk In Me.m_DataTable.Rows
                If Not rowChk.RowState = DataRowState.Unchanged And Not rowChk.RowState = DataRowState.Detached Then
                    iResult += 1
                End If
            Next
        End If

        Return iResult

    End Function

    'handle key presses on the grid.  We will be deleting
    'rows from the datatable directly that are selected
    Private Sub grd_ProcessGridKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.ProcessGridKey

        ' Delete removes the selected rows only when no cell editor is open, so Delete inside an
        ' edited cell still edits its text, and only after the user confirms; the rows stay in the
        ' table as Deleted until a successful Save accepts changes.
        If e.KeyCode = Keys.Delete AndAlso Me.m_AllowDeleteRows AndAlso Me.GridView1.ActiveEditor Is Nothing Then
            If NorteVo.Globals.bsMessageBox("Delete the selected rows?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Delete?") = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
                Me.GridView1.DeleteSelectedRows()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancels spinning so the wheel or arrow keys do not step the date value in the cell.
    ''' </summary>
    Private Sub repDateEditor_Spin(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles repDateEditor.Spin
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Cancels spinning so the wheel or arrow keys do not step the calculator value in the cell.
    ''' </summary>
    Private Sub repCalc_Spin(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles repCalc.Spin
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs when a grid row is committed and fills the row before checking it: group field from the
    ''' combo, default values, sequence fields, then a duplicate-key test and date checks. Filling
    ''' comes first because defaults and sequences may supply key fields that the duplicate test
    ''' reads. Setting e.Valid to False keeps the user on the row with e.ErrorText shown.
    ''' </summary>
    Private Sub GridView1_ValidateRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs) Handles GridView1.ValidateRow

        Dim col As DataColumn
        Dim dt As DateTime
        Dim fld As String = ""
        Dim defvalue As GridFieldDefaultValue
        Dim gsc As GridFieldSequenceCode
        Dim key As String = ""

        If Me.m_GroupByField Is Nothing Then m_GroupByField = ""
        If Me.m_GroupByField.Trim <> "" Then

            Try
                ' Only a null group field is filled, so rows that already carry a group keep it;
                ' the Try hides the case where the field is missing or the combo has no value.
                If IsDBNull(CType(e.Row, DataRowView)(m_GroupByField)) Then
                    CType(e.Row, DataRowView)(m_GroupByField) = Me.cboGroupList.EditValue.ToString
                End If
            Catch ex As Exception

            End Try

        End If

        'handle the default values on each grid row during a new record add
        If Me.m_DefaultValues Is Nothing = False Then
            For Each defvalue In Me.m_DefaultValues
                If IsDBNull(CType(e.Row, DataRowView)(defvalue.FieldName)) Then
                    ' Two DefaultValue strings act as tokens: NEGATIVESEQUENCE gives the next
                    ' value from GetNextNegativeSequence, and SEQUENCE gives the highest first-key
                    ' value plus one from GetNextKeySequence; any other value is copied as it is.
                    ' Only null fields are filled, so a value the user typed is kept.
                    If defvalue.DefaultValue.ToString = "NEGATIVESEQUENCE" Then
                        CType(e.Row, DataRowView)(defvalue.FieldName) = GetNextNegativeSequence()
                    Else
                        If defvalue.DefaultValue.ToString = "SEQUENCE" Then
                            CType(e.Row, DataRowView)(defvalue.FieldName) = GetNextKeySequence()
                        Else
                            CType(e.Row, DataRowView)(defvalue.FieldName) = defvalue.DefaultValue
                        End If
                    End If
                End If
            Next
        End If

        'special field sequences nomatter what they are sequenced with a
        'negative unique value
        If Me.m_Sequences Is Nothing = False Then
            For Each gsc In Me.m_Sequences
                ' Sequence fields get a negative placeholder whenever they are null, independent
                ' of the default-value list.
                If IsDBNull(CType(e.Row, DataRowView)(gsc.FieldName)) Then
                    CType(e.Row, DataRowView)(gsc.FieldName) = GetNextNegativeSequence()
                End If
            Next

        End If

        'check for a duplicate insert first, by searching the hashtable to
        'see if the primary key already exists
        If CType(e.Row, DataRowView).Row.RowState = DataRowState.Added Or CType(e.Row, DataRowView).Row.RowState = DataRowState.Detached Then

            'Make sure the PK__ fields are set first
            For Each fld In Me.m_KeyFields
                ' New rows, whether Added or still Detached in the new-item row, get each key
                ' field copied to its PK__ twin before the key string is built.
                CType(e.Row, DataRowView)("PK__" & fld) = CType(e.Row, DataRowView)(fld)
            Next
            ' The key is the non-null key values joined with no separator: key fields 12 and "AB"
            ' give "12AB", and a null key field adds nothing.
            For Each fld In Me.m_KeyFields
                If IsDBNull(CType(e.Row, DataRowView)(fld)) = False Then
                    key += CType(e.Row, DataRowView)(fld).ToString
                End If
            Next
            ' Keys from loaded rows are stored with an empty-string value and keys added here with
            ' the row itself, so a key passes only when it is absent or was registered by this
            ' same row, which lets a new row be validated again. An added key stays in the hash
            ' until the next load, even if its row is deleted.
            If Me.m_KeysHash(key) Is Nothing Then
                Me.m_KeysHash.Add(key, CType(e.Row, DataRowView).Row)
            ElseIf Not Me.m_KeysHash(key) Is CType(e.Row, DataRowView).Row Then
                e.ErrorText = "Duplicate Primary Key value, this record already exists..."
                e.Valid = False

                Exit Sub
            End If
        End If

        For Each col In Me.m_DataTable.Columns
            ' A null date becomes 1 Jan 1900 and any earlier date is rejected, so each validated
            ' row holds dates on or after 1900-01-01; conversion errors are swallowed and leave
            ' the value as it was.
            If col.DataType Is GetType(System.DateTime) Then
                Try
                    'dates
                    If IsDBNull(CType(e.Row, DataRowView)(col.ColumnName)) Then
                        CType(e.Row, DataRowView)(col.ColumnName) = New DateTime(1900, 1, 1)
                    Else
                        dt = CDate(CType(e.Row, DataRowView)(col.ColumnName))
                        If dt < New DateTime(1900, 1, 1) Then
                            e.ErrorText = "Date must be > than the year 1900"
                            e.Valid = False
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Next

    End Sub

    'when the user changes the grouping select box, reload the grid
    Private Sub cboGroupList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroupList.SelectedIndexChanged
        Dim cnt As Integer = 0
        Dim rez As NorteVo.bsMsgBox.ReturnValues

        Try

            ' m_LoadingLists is set while LoadLists fills the combo and while this handler
            ' restores the previous group, so those programmatic changes do not prompt or reload.
            If Me.m_LoadingLists Then Exit Sub

            cnt = CountGridRowChanges()

            ' Only a change with pending edits asks to save, naming the group being left from
            ' m_CurrentGroup.
            If cnt > 0 Then
                rez = NorteVo.Globals.bsMessageBox("Save Changes to: " & m_CurrentGroup & "?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Save?")
                If rez = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then

                    If Save() = False Then
                        'if we cancelled on a save operation, then change the GROUP back to where we were
                        m_LoadingLists = True
                        ' Restoring the old text under the m_LoadingLists guard keeps the user on
                        ' the group whose unsaved rows are still in the grid.
                        Me.cboGroupList.Text = m_CurrentGroup
                        Application.DoEvents()
                        m_LoadingLists = False
                        Exit Sub
                    End If
                Else
                    'accept changes on no, to get rid of the save flag
                    'since we are moving forward anyway
                    m_DataTable.AcceptChanges()
                End If
            End If

            ' Runs after Yes or No. After a failed save the handler has already returned, so the
            ' unsaved rows stay.
            Me.LoadData(Me.cboGroupList.Text)
            ' By this point LoadData has bound the new group's rows, set m_CurrentGroup and
            ' rebuilt m_KeysHash.
            Me.GridView1.Focus()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' In group mode, clears the combo and refills it with an optional "Show All" entry followed by
    ''' the helper's distinct group values filtered by m_WhereClause, then selects
    ''' StartingGroupValue or the first entry. m_LoadingLists stays true throughout and is reset in
    ''' Finally, so these selections do not trigger a reload; the caller loads the data afterwards.
    ''' Without groups or without a connection the combo is left as it is.
    ''' </summary>
    Public Sub LoadLists()

        Dim arrList As ArrayList
        Dim str As String = ""

        Try
            m_LoadingLists = True

            If m_UseGroups Then
                If Me.tblFunctions.IsConnected Then

                    Me.cboGroupList.Properties.Items.Clear()
                    If m_IncludeALLGroup Then Me.cboGroupList.Properties.Items.Add("Show All")

                    arrList = Me.tblFunctions.GetUniqueGroupList(Me.m_WhereClause)

                    If arrList Is Nothing = False Then
                        'populate any sub items to expand in the list box
                        For Each str In arrList
                            Me.cboGroupList.Properties.Items.Add(str)
                        Next
                        If m_StartingGroupValue Is Nothing Then m_StartingGroupValue = ""
                        If m_StartingGroupValue.Trim = "" Then
                            If Me.cboGroupList.Properties.Items.Count > 0 Then
                                ' With IncludeALLGroup on, index 0 is "Show All", so that entry
                                ' becomes the default selection.
                                Me.cboGroupList.SelectedIndex = 0
                                m_CurrentGroup = Me.cboGroupList.Text
                            End If
                        Else
                            ' Setting EditValue does not update m_CurrentGroup here; RefreshData
                            ' sets it from the combo text when it loads.
                            Me.cboGroupList.EditValue = m_StartingGroupValue
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
        Finally
            m_LoadingLists = False
        End Try

    End Sub

    'if you use a custom SQL string to load data, you must provide an acurrate
    'SOURCE TABLE for the UPDATE/INSERT/DELETE operations.  Then by default
    'it just calls METADATA out of the database to figure out the structure
    Private Sub LoadDataFromSQL(ByVal SQL As String, ByVal GroupName As String)

        ' In group mode both placeholders are replaced; without groups only the user placeholder
        ' is.
        Dim col As DataColumn = Nothing
        Dim sql1 As String = ""

        ' When the helper is missing or disconnected nothing is loaded and m_DataTable keeps its
        ' previous table.
        If tblFunctions Is Nothing Then Exit Sub
        If tblFunctions.IsConnected = False Then Exit Sub

        If m_UseGroups Then
            m_CurrentGroup = GroupName

            'for groups you replace the group variable <CRP>GROUPVALUE</CRP> with their selected name
            sql1 = SQL
            ' Quotes in the group name are doubled before it is put into the SQL, so a group named
            ' Q1's appears as Q1''s.
            sql1 = sql1.Replace("<CRP>GROUPVALUE</CRP>", GroupName.Replace("'", "''"))
            sql1 = sql1.Replace("<CRP>BSAUSER</CRP>", If(Me.m_CurrentUserName, "").Replace("'", "''"))

            ' Columns are made nullable so new grid rows may leave any column empty, and
            ' AcceptChanges marks the freshly loaded rows Unchanged so they do not count as
            ' pending edits.
            m_DataTable = tblFunctions.LoadSQLData(sql1)
            If Not m_DataTable Is Nothing Then
                'allow nulls in the datatable
                For Each col In m_DataTable.Columns
                    col.AllowDBNull = True
                Next
                m_DataTable.AcceptChanges()
            End If
            Me.grd.DataSource = m_DataTable
        Else
            m_CurrentGroup = GroupName
            m_DataTable = tblFunctions.LoadSQLData(SQL.Replace("<CRP>BSAUSER</CRP>", If(Me.m_CurrentUserName, "").Replace("'", "''")))
            If Not m_DataTable Is Nothing Then
                'allow nulls in the datatable
                For Each col In m_DataTable.Columns
                    col.AllowDBNull = True
                Next
                m_DataTable.AcceptChanges()
            End If
            Me.grd.DataSource = m_DataTable
        End If

        ' Rebuilds the duplicate-key lookup from what was just loaded; if LoadSQLData returned
        ' Nothing the hash ends up empty.
        BuildKeysHash()

    End Sub

    ''' <summary>
    ''' Loads either one group's rows, by GroupName plus m_WhereClause, or the whole filtered table
    ''' through the helper, binds them to grd and rebuilds m_KeysHash; a missing or disconnected
    ''' helper leaves the current data in place.
    ''' </summary>
    Private Sub LoadData(ByVal GroupName As String)

        If tblFunctions Is Nothing Then Exit Sub
        If tblFunctions.IsConnected = False Then Exit Sub

        If m_UseGroups Then
            m_CurrentGroup = GroupName
            m_DataTable = tblFunctions.LoadGroupData(GroupName, m_WhereClause)
            Me.grd.DataSource = m_DataTable
        Else
            m_CurrentGroup = GroupName
            m_DataTable = tblFunctions.LoadData(m_WhereClause)
            Me.grd.DataSource = m_DataTable
        End If

        BuildKeysHash()

    End Sub

    ''' <summary>
    ''' Replaces m_KeysHash with one entry per distinct key string among the loaded rows, built with
    ''' the same concatenation as GridView1_ValidateRow so the two agree: key fields 5 and "X" give
    ''' "5X". The stored value is "", which ValidateRow treats as a key owned by another row, and
    ''' repeated keys in the data are added once.
    ''' </summary>
    Private Sub BuildKeysHash()
        Dim dr As DataRow = Nothing
        Dim strKey As String = ""
        Dim strBuilder As New System.Text.StringBuilder
        Dim tmp As String = ""

        m_KeysHash = New Hashtable

        If Me.m_DataTable Is Nothing = False Then
            For Each dr In m_DataTable.Rows
                strBuilder.Length = 0
                tmp = ""
                For Each strKey In m_KeyFields
                    If IsDBNull(dr(strKey)) = False Then
                        strBuilder.Append(dr(strKey).ToString)
                    End If
                Next
                tmp = strBuilder.ToString
                If m_KeysHash(tmp) Is Nothing Then m_KeysHash.Add(tmp, "")
            Next
        End If

    End Sub

    'you must pass in changes for just one group or for just
    'one resultset to save against.  Also if it is a group changeset
    'it will automatically add the groupfield to insert to reconstruct
    'the entire resultset
    Public Overridable Function Save() As Boolean

        Dim dr As DataRow
        Dim val As String = ""
        Dim t As TextViewer
        Dim blnResult As Boolean = True

        Try

            ' Clears the previous log. When connected, it stamps each Added row with the current
            ' combo text as its group, hands the whole table to tblFunctions.Save with the date
            ' format, defaults and sequences, and checks the returned log. A log starting with
            ' ERROR is shown, the result is False and the changes stay pending; otherwise
            ' SaveEventFired is raised and AcceptChanges clears the pending states.
            m_LastLog = ""

            Me.Cursor = Cursors.WaitCursor
            Call UpdateStatus("Saving...")

            'for dirty save items that are members of unique group
            'add a column to signify what group they belong to
            If Me.tblFunctions Is Nothing = False AndAlso Me.tblFunctions.IsConnected Then
                If m_UseGroups Then
                    val = Me.cboGroupList.Text
                    If m_DataTable Is Nothing = False Then
                        For Each dr In m_DataTable.Rows
                            ' Only Added rows are stamped, so modified rows keep the group they
                            ' already have.
                            If dr.RowState = DataRowState.Added Then
                                dr(m_GroupByField) = val
                            End If
                        Next
                    End If

                End If
                m_LastLog = tblFunctions.Save(m_DataTable, m_DbDateFormat, m_DefaultValues, m_Sequences)
                ' A Nothing log counts as success and is stored as OK.
                If m_LastLog Is Nothing Then m_LastLog = "OK"
                If m_LastLog.StartsWith("ERROR") Then
                    t = New TextViewer()
                    t.SetText(m_LastLog)
                    t.ShowDialog()
                    blnResult = False
                Else
                    'fire the save event to get the last data up through the stack
                    RaiseEvent SaveEventFired(Me)
                    'accept changes so that we can get a green bar again...
                    m_DataTable.AcceptChanges()
                    Me.GridView1.RefreshData()
                End If

            End If

        Catch ex As Exception
            Call UpdateStatus("")
            Me.Cursor = Cursors.Default
            ' An exception shows its message and makes Save return False, which keeps FormClosing
            ' and the group change handler on the current data.
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
            blnResult = False
        Finally
            Call UpdateStatus("")
            Me.Cursor = Cursors.Default
        End Try

        Return blnResult
    End Function

    ''' <summary>
    ''' Asks for a name. If the name is non-blank and DoesGroupExist reports it unused under
    ''' m_WhereClause, creates the group through the helper with the default values and date format,
    ''' adds it to the combo and loads its rows.
    ''' </summary>
    Private Sub nbNew_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbNew.LinkClicked

        Dim f As NorteVo.GetNameForm
        Dim strName As String = ""

        If Me.tblFunctions Is Nothing = False AndAlso Me.tblFunctions.IsConnected = True Then

            f = New NorteVo.GetNameForm
            f.Setup("New " & m_GroupDescName & ":", "New")
            f.ShowDialog()

            If f.Status Then
                strName = f.NewName
                If strName Is Nothing Then strName = ""
                If strName.Trim <> "" Then
                    'make sure the name doesn't already exist
                    If tblFunctions.DoesGroupExist(strName, m_WhereClause) = False Then
                        Call tblFunctions.CreateNewGroup(strName, m_DefaultValues, m_DbDateFormat)
                        RaiseEvent GroupChangeOccurred()
                        Me.cboGroupList.Properties.Items.Add(strName)
                        Me.cboGroupList.Text = strName
                        Me.LoadData(strName)
                    Else
                        NorteVo.Globals.bsMessageBox(strName & " already exists", Nothing, Nothing, "Error")
                    End If
                Else
                    NorteVo.Globals.bsMessageBox("Please enter a valid name", Nothing, Nothing, "Error")
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Reloads after a successful save only when m_RefreshDataAfterSaveFlag was set in Load, so
    ''' rows with identity or sequence placeholders are re-read.
    ''' </summary>
    Private Sub nbSave_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbSave.LinkClicked

        If Me.Save() AndAlso Me.m_RefreshDataAfterSaveFlag Then
            Me.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, then copies the current group's records to a new, unused name
    ''' through DuplicateGroupRecords, adds the name to the combo and loads it; the "Show All" entry
    ''' is refused.
    ''' </summary>
    Private Sub nbSaveAs_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbSaveAs.LinkClicked
        Dim f As NorteVo.GetNameForm
        Dim strName As String = ""

        Try
            If Me.tblFunctions Is Nothing = False AndAlso Me.tblFunctions.IsConnected = True Then
                'check and see if it's OK to save as?  You can't save as under the
                'SHOW ALL option
                If Me.cboGroupList.Text = "Show All" Then
                    NorteVo.Globals.bsMessageBox("You can't do a Save As when in ""Show All""mode.", Nothing, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                    Exit Sub
                End If

                'are we dirty on the current group?  if so, offer to save first
                If Me.IsSaveNecessary Then
                    Dim b As NorteVo.bsMsgBox.ReturnValues
                    b = NorteVo.Globals.bsMessageBox("Before saving this as something else, you have un-saved changes.  Would you like to save the changes first?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Save?")
                    If b = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
                        Me.Save()
                    End If
                End If

                f = New NorteVo.GetNameForm
                f.Setup("New " & m_GroupDescName & ":", "Save As")
                f.ShowDialog()

                If f.Status Then
                    strName = f.NewName
                    If strName Is Nothing Then strName = ""
                    If strName.Trim <> "" Then
                        'make sure the name doesn't already exist
                        If tblFunctions.DoesGroupExist(strName, m_WhereClause) = False Then

                            'clone the current group into the new one
                            Me.Cursor = Cursors.WaitCursor

                            Call tblFunctions.DuplicateGroupRecords(Me.cboGroupList.Text, strName)

                            RaiseEvent GroupChangeOccurred()

                            Me.cboGroupList.Properties.Items.Add(strName)
                            Me.cboGroupList.Text = strName
                            Me.LoadData(strName)
                        Else
                            NorteVo.Globals.bsMessageBox(strName & " already exists", Nothing, Nothing, "Error")
                        End If
                    Else
                        NorteVo.Globals.bsMessageBox("Please enter a valid name", Nothing, Nothing, "Error")
                    End If
                End If

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Offers to save pending edits, then reloads through RefreshData whatever the answer, so
    ''' unsaved edits are dropped when the user says No.
    ''' </summary>
    Private Sub nbRefresh_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbRefresh.LinkClicked
        Dim msg As String

        msg = ControlChars.CrLf
        Try
            If Me.tblFunctions Is Nothing = False Then
                If Me.tblFunctions.IsConnected = True Then
                    'offer to save any pending changes before reloading
                    If Me.IsSaveNecessary Then
                        If NorteVo.Globals.bsMessageBox("You have unsaved changes." & msg & msg & "If you refresh from the database, you will lose the current changes!" & msg & msg & "Would you like to save the changes first?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Save?") = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
                            Me.Save()
                        End If
                    End If
                    Me.RefreshData()
                Else
                    NorteVo.Globals.bsMessageBox("Please enter a valid name", Nothing, Nothing, "Error")
                End If

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub
    ''' <summary>
    ''' Asks for a target file and exports through ExportDataTableToExcel; errors that method
    ''' rethrows are formatted by Globals.ProcessException and shown here.
    ''' </summary>
    Private Sub nbExportToExcel_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbExportToExcel.LinkClicked

        Dim sfd As New SaveFileDialog()
        Dim fileName As String
        Dim errmsg As String
        Dim FilterText As String = ""

        fileName = ""
        FilterText = "XLS Files (*.xls)|*.xls|All files (*.*)|*.*"

        Try
            sfd.Filter = FilterText
            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                Application.DoEvents()
                fileName = sfd.FileName

                If fileName Is Nothing Then fileName = ""
                If fileName.Trim <> "" Then
                    Me.Cursor = Cursors.WaitCursor
                    Call UpdateStatus("Exporting...")
                    Call ExportDataTableToExcel(fileName)
                    Call UpdateStatus("")
                    Me.Cursor = Cursors.Default
                End If

            End If

        Catch ex As Exception
            Call UpdateStatus("")
            Me.Cursor = Cursors.Default
            errmsg = Globals.ProcessException(ex, "Export Data")
            NorteVo.Globals.bsMessageBox(errmsg, Nothing, Nothing, "Error")
        Finally
            Me.Cursor = Cursors.Default
            Call UpdateStatus("")
        End Try

    End Sub

    'export the current data to an Excel™ file
    Private Sub ExportDataTableToExcel(ByVal FileName As String)

        Dim excel As NorteVo.ExcelHelper

        Try
            Me.Cursor = Cursors.WaitCursor
            excel = New NorteVo.ExcelHelper

            ' The sheet is named after the table in TableName mode and Sheet1 otherwise; DataTable
            ' mode exports m_RecordSet, which after RefreshData is the same table as m_DataTable.
            Select Case m_SourceType

                Case SourceTypes.TableName
                    excel.ExportDataTableToExcel(m_DataTable, FileName, m_TableName, True)

                Case SourceTypes.SQL
                    excel.ExportDataTableToExcel(m_DataTable, FileName, "Sheet1", True)

                Case SourceTypes.DataTable
                    excel.ExportDataTableToExcel(Me.m_RecordSet, FileName, "Sheet1", True)

            End Select

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
            excel = Nothing

        End Try


    End Sub
    Private Sub OpenExportedFile(ByVal FileName As String)
        Dim prc As NorteVo.IxviVio.RSIProcess
        If NorteVo.Globals.bsMessageBox("File created! " & vbCrLf & vbCrLf & "Would you like to open the file?" & vbCrLf, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Export") = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
            Try
                prc = New NorteVo.IxviVio.RSIProcess(FileName, "")
                prc.RunNoWait()
                prc = Nothing
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected group's records through the helper, filtered by
    ''' m_WhereClause, removes the name from the combo and selects the first remaining entry, which
    ''' goes through cboGroupList_SelectedIndexChanged when the index changes. When no entries
    ''' remain, the grid keeps its current rows.
    ''' </summary>
    Private Sub nbDeleteGroup_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbDeleteGroup.LinkClicked


        Try
            If Me.tblFunctions Is Nothing = False AndAlso Me.tblFunctions.IsConnected = True Then
                If NorteVo.Globals.bsMessageBox("Delete: " & Me.cboGroupList.Text & "?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Delete") = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
                    tblFunctions.DeleteGroupRecords(Me.cboGroupList.Text, m_WhereClause)
                    RaiseEvent GroupChangeOccurred()
                    Me.cboGroupList.Properties.Items.Remove(Me.cboGroupList.Text)
                    If Me.cboGroupList.Properties.Items.Count > 0 Then
                        Me.cboGroupList.SelectedIndex = 0
                        m_CurrentGroup = Me.cboGroupList.Text
                        Application.DoEvents()
                    End If
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub nbPrint_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbPrint.LinkClicked

        Me.Print(True)

    End Sub

    ''' <summary>
    ''' Wraps grd in a PrintableComponentLink on a new PrintingSystem and builds the document, then
    ''' previews it or prints it; nothing is shown or printed when the grid reports printing
    ''' unavailable, and nbPrint and Ctrl+P always ask for a preview.
    ''' </summary>
    Public Sub Print(ByVal Preview As Boolean)

        Dim ps As DevExpress.XtraPrinting.PrintingSystem
        Dim lnk As DevExpress.XtraPrinting.PrintableComponentLink


        Try
            ps = New DevExpress.XtraPrinting.PrintingSystem
            lnk = New DevExpress.XtraPrinting.PrintableComponentLink

            lnk.PrintingSystem = ps
            lnk.Component = Me.grd

            lnk.CreateDocument()

            If Preview Then
                If Me.grd.IsPrintingAvailable Then
                    lnk.ShowPreview()
                End If
            Else
                If Me.grd.IsPrintingAvailable Then
                    ps.Print()
                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, Nothing, "Error")
        Finally

        End Try

    End Sub

    'generates a unique negative sequence number for new inserted grid rows
    Public Function GetNextNegativeSequence() As Integer
        ' Steps the shared counter down by one: from 0 this yields -1, then -2; after
        ' GetNextKeySequence has set the counter to 8, the next call returns 7.
        m_Sequence -= 1
        Return m_Sequence
    End Function

    'should be useful for generating Key Sequence Numbers
    Public Function GetNextKeySequence() As Integer

        ' Returns one more than the largest numeric value in the first key field among non-deleted
        ' rows and stores it in m_Sequence: values 3, 7 and 5 give 8, and a table with no rows
        ' gives 1. Without a table or with no key fields it just increments the counter. A
        ' non-numeric key value stops the scan, and the result becomes the old m_Sequence plus 2.
        Dim dr As DataRow = Nothing
        Dim intMax As Integer = 0
        Dim val As Object
        Dim ival As Integer = 0

        If Me.m_DataTable Is Nothing Then
            m_Sequence += 1
            Return m_Sequence
        End If

        If Me.m_KeyFields.Count = 0 Then
            m_Sequence += 1
            Return m_Sequence
        End If

        For Each dr In Me.m_DataTable.Rows

            'we don't care about deleted rows
            If dr.RowState = DataRowState.Deleted Then
                Continue For
            End If

            If IsDBNull(dr(Me.m_KeyFields.Item(0))) = False Then
                val = dr(Me.m_KeyFields.Item(0))
                If IsNumeric(val) Then
                    ival = CInt(val)
                    If ival > intMax Then
                        intMax = ival
                    End If
                Else
                    'grab the negative sequence getter...
                    intMax = m_Sequence + 1
                    Exit For
                End If
            End If
        Next

        m_Sequence = intMax + 1
        Return m_Sequence


    End Function

    'just change the string in the search box to pop up a result which offsets
    'the current row by 1 or more rows below for a quick jump seek
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim idx As Integer = 0
        Dim col_idx As Integer = 0
        Dim col_count As Integer = 0
        Dim end_row_count As Integer
        Dim start_row_count As Integer
        Dim gc As DevExpress.XtraGrid.Columns.GridColumn
        Dim s As String
        Dim s1 As String
        Dim cur_row As Integer
        Dim found As Boolean
        Dim found_row As Integer
        Dim cnt_loops As Integer

        cur_row = 0
        idx = 0
        s = ""
        found_row = -1
        found = False

        s1 = ""
        start_row_count = 0
        col_idx = 0
        cnt_loops = 0

        ' Searches for a cell whose text starts with the search string, ignoring case, from the
        ' focused row to the last row, one column at a time. If nothing matches and the focus was
        ' below the first row, it moves focus to row 0 and scans once more, and the first match
        ' becomes the focused row. Example: searching "ab" from row 5 finds "Abbey" in row 9
        ' before rows 0 to 4 are tried.
        If txtSearchString.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Please enter a search string", Nothing, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        End If

        While 1 = 1


            'get the column count
            col_count = GridView1.VisibleColumns.Count
            end_row_count = Me.GridView1.DataRowCount
            start_row_count = GridView1.FocusedRowHandle
            col_idx = GridView1.FocusedColumn.VisibleIndex + 1 'visible index is zero based, therefore add a one

            s1 = txtSearchString.Text
            s1 = s1.ToUpper

            Try

                Me.Cursor = Cursors.WaitCursor
                ' BeginSort and EndSort bracket the scan so the view does not re-sort while cell
                ' values are read; EndSort runs in Finally even after an exception.
                GridView1.BeginSort()

                'for each column, check for a match from the focused row to the end
                For cur_row = 0 To col_count - 1

                    'column object
                    gc = GridView1.Columns(cur_row)

                    If gc Is Nothing Then
                        Exit Sub
                    End If

                    'for the visible column, let's check it's contents from the focused row to the end
                    For idx = start_row_count To end_row_count - 1
                        'find the value for a row they want to search for... from the current row, to the end of the list.
                        s = GridView1.GetRowCellValue(idx, gc).ToString
                        ' A cell whose value is Nothing makes ToString throw, which ends this pass
                        ' as not found.
                        If s Is Nothing = False Then
                            s = s.ToUpper
                            If s.StartsWith(s1) Then
                                found_row = idx
                                found = True
                                Exit For
                            End If
                        End If
                    Next

                    If found Then Exit For

                Next

            Catch ex As Exception
                Me.Cursor = Cursors.Default
            Finally
                Me.Cursor = Cursors.Default
                GridView1.EndSort()
            End Try


            Try
                If found = True Then
                    ' idx still holds the matched row because the inner loop was left through Exit
                    ' For.
                    Me.GridView1.FocusedRowHandle = idx
                    Exit While
                Else
                    If cnt_loops = 0 Then
                        'okay if we can't find it from the starting row and beyond, then this give us an
                        'extra loop to see if we can find it from the start of the grid until the current row
                        'this extra loop will never loop more than twice
                        cnt_loops += 1
                        ' The retry happens at most once because cnt_loops is checked and
                        ' increased before Continue While.
                        If Me.GridView1.FocusedRowHandle > 0 Then
                            Me.GridView1.FocusedRowHandle = 0
                            Application.DoEvents()
                            Continue While
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            Exit While

        End While


    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the button, but only for non-blank text.
    ''' </summary>
    Private Sub txtSearchString_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchString.KeyUp
        Dim notUsed As EventArgs = Nothing
        If e.KeyCode = Keys.Enter Then
            If txtSearchString.Text.Trim <> "" Then
                btnSearch_Click(sender, notUsed)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turning tracing off needs no confirmation, while turning it on asks first; the flag is
    ''' copied to the helper when one exists, and Load resets it to off, so a toggle made before
    ''' Load does not last.
    ''' </summary>
    Private Sub llTraceToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llTraceToggle.Click
        Dim msg As String
        Dim rez As NorteVo.bsMsgBox.ReturnValues

        msg = ControlChars.CrLf
        If Me.m_Trace = True Then
            Me.m_Trace = False
            NorteVo.Globals.bsMessageBox("Log tracing is off", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Tracing Toggle")
        Else
            rez = NorteVo.Globals.bsMessageBox("Turn on log tracing?" & msg & msg & "(Logs will be written to My Documents\ELDENIA\Trace)", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Tracing Toggle")
            If rez = NorteVo.bsMsgBox.ReturnValues.btn_Yes Then
                Me.m_Trace = True
            Else
                Me.m_Trace = False
            End If
        End If
        If tblFunctions Is Nothing = False Then
            Me.tblFunctions.Trace = Me.m_Trace
        End If
    End Sub

End Class
