' Implements a form that creates or edits a table-editor configuration, fetched from and saved
' back to a web service, and lets the user preview it and manage sharing. A constructor chooses
' the starting configuration through ShowConfig, and the Load handler then fills the group list
' and copies the configuration into the controls and the fields grid. The grid is bound to
' m_FieldsDT, which is built from the stored fields and rebuilt whenever the source SQL changes,
' by asking the database for the query's columns. SaveEditor turns the controls and that table
' back into a new configuration, which is serialized and saved by SaveEditorToServer or passed to
' the preview.
Imports NorteVo
Imports DevExpress.XtraEditors.Controls
Imports BrasaZa
Imports BrasaZa.DatabaseClasses

Public Class GenericEditorConfiguration

#Region "Private Variables"
    ''' <summary>
    ''' Configuration shown by the form; replaced by the one SaveEditorToServer builds and saves,
    ''' and read through EditorConfiguration.
    ''' </summary>
    Private m_EditorConfig As GenericTableEditorConfig
    ''' <summary>
    ''' Id shown on the form and copied into every configuration SaveEditor builds; -1 marks an
    ''' editor the server has not yet assigned an id to.
    ''' </summary>
    Private m_CurrentID As Integer
    ''' <summary>
    ''' Connection the form works on, from ShowConfig or the database wizard; SyncFieldsBasedOnSQL,
    ''' the query builder and SaveEditor all use it.
    ''' </summary>
    Private m_CurrentConnection As ConnectionObject
    ''' <summary>
    ''' Rows bound to the fields grid, one per column of the source SQL; ConfigureFieldsDataTable
    ''' replaces this table, so the grid's DataSource must be set again after each rebuild.
    ''' </summary>
    Private m_FieldsDT As DataTable
    ''' <summary>
    ''' Set to True only after btnOK saves successfully; Cancel and the constructors leave it False.
    ''' </summary>
    Private m_Status As Boolean = False
    ''' <summary>
    ''' Service object shared by every server call; created on demand in FillGroupsCombo and
    ''' disposed when the form closes.
    ''' </summary>
    Private ws As LanreVex.LanreVexWebServices
    ''' <summary>
    ''' Prefix for "[ERROR]" replies: SaveEditorToServer strips "[ERROR]" plus this separator before
    ''' showing the message, and the parsers also receive it.
    ''' </summary>
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    ''' <summary>
    ''' Service timeout in milliseconds.
    ''' </summary>
    Private m_Timeout As Integer
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String
    ''' <summary>
    ''' Text stored in the FORMATTYPE column; SyncFields and BuildFieldsDataTable write these three
    ''' values, and SaveFieldsDataTable maps them back to FormatTypes.
    ''' </summary>
    Private Const NUMBER_TYPE As String = "Number"
    Private Const STRING_TYPE As String = "String"
    Private Const DATE_TYPE As String = "Date"
#End Region

    ''' <summary>
    ''' Opens an already loaded configuration, or a new one when Config is Nothing; the timeout
    ''' arrives in seconds.
    ''' </summary>
    Public Sub New(ByVal Config As GenericTableEditorConfig, _
                   ByVal WebServiceURL As String, _
                   ByVal AppSeparator As String, _
                   ByVal WebServiceTimeoutInSeconds As Integer, _
                   ByVal UserId As Integer, _
                   ByVal UserName As String)
        InitializeComponent()
        m_Status = False
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        ' Clamps short timeouts: 10 seconds becomes 30, so m_Timeout is 30000; 45 seconds gives
        ' 45000.
        If WebServiceTimeoutInSeconds < 30 Then
            WebServiceTimeoutInSeconds = 30
        End If
        m_Timeout = WebServiceTimeoutInSeconds * 1000
        m_CurrentUserId = UserId
        m_CurrentUserName = UserName
        ShowConfig(Config)
    End Sub

    ''' <summary>
    ''' Sets m_EditorConfig, m_CurrentConnection and m_CurrentID and the labels that depend on them;
    ''' the remaining controls are filled later by LoadEditor during Load.
    ''' </summary>
    Private Sub ShowConfig(ByVal Config As GenericTableEditorConfig)
        If Config Is Nothing Then
            ' A new editor gets an empty configuration, a fresh connection with a month/day/year
            ' default date format, and id -1 so the first save asks the server for an id.
            m_EditorConfig = New BrasaZa.GenericTableEditorConfig
            m_CurrentConnection = New DBInstance.DatabaseClasses.ConnectionObject
            m_CurrentConnection.DefaultDateFormat = "MM/dd/yyyy"
            Me.lblDateFormat.Text = ""
            m_CurrentID = -1
            Me.lblID.Text = "-1"
        Else
            m_EditorConfig = Config
            ' The form edits the result of Clone, and SaveEditor stores a further Clone of
            ' m_CurrentConnection, so wizard changes reach the configuration only through
            ' SaveEditor.
            m_CurrentConnection = m_EditorConfig.Connection.Clone
            If m_CurrentConnection.DefaultDateFormat Is Nothing Then
                m_CurrentConnection.DefaultDateFormat = ""
            End If
            Me.lblDateFormat.Text = m_CurrentConnection.DefaultDateFormat
            Me.llDatabaseConnection.Text = m_CurrentConnection.BuildConnectString(False, True)
            m_CurrentID = m_EditorConfig.Id
            Me.lblID.Text = m_EditorConfig.Id.ToString
            ' A loaded editor cannot be renamed here; only a new editor's name can be typed.
            Me.txtConfigName.Properties.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor stored at EditorConfigPath on the server; unlike the other constructor, the
    ''' timeout is stored unchanged.
    ''' </summary>
    Public Sub New(ByVal EditorConfigPath As String, _
                   ByVal WebServiceURL As String, _
                   ByVal AppSeparator As String, _
                   ByVal WebServiceTimeout As Integer, _
                   ByVal UserId As Integer, _
                   ByVal UserName As String)
        InitializeComponent()
        m_Status = False
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_Timeout = WebServiceTimeout
        m_CurrentUserId = UserId
        m_CurrentUserName = UserName
        ' This must follow the assignments above, because OpenEditorFromServer checks the service
        ' using m_WebServiceURL and m_Timeout. It returns Nothing when the check fails or the
        ' server reports an error, and then the form starts as a new editor.
        ShowConfig(OpenEditorFromServer(EditorConfigPath))
    End Sub

    ''' <summary>
    ''' Order matters: the service is checked, the group combo gets its items before LoadEditor sets
    ''' its EditValue, and LoadEditor then fills every control from m_EditorConfig.
    ''' </summary>
    Private Sub GenericEditorConfiguration_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            ValidateWebServices()
            FillGroupsCombo()
            LoadEditor()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the service object when the form closes.
    ''' </summary>
    Private Sub GenericEditorConfiguration_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ws IsNot Nothing Then
            ws.Dispose()
            ws = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Configuration last saved to the server, or the one passed in or loaded at construction.
    ''' </summary>
    Public ReadOnly Property EditorConfiguration As GenericTableEditorConfig
        Get
            Return m_EditorConfig
        End Get
    End Property

    ''' <summary>
    ''' Delegates the check to Globals.ValidateWebServiceConnection, passing ws and the form's URL
    ''' and timeout; its result gates OpenEditorFromServer and SaveEditorToServer.
    ''' </summary>
    Private Function ValidateWebServices() As Boolean
        Return Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)
    End Function

    ''' <summary>
    ''' Loads the group names from the server into cboGroupName, skipping blank entries; a reply
    ''' whose first item starts with "[ERROR]" is shown as a message instead.
    ''' </summary>
    Private Sub FillGroupsCombo()
        Dim s As String = ""
        Dim retValue As Boolean = False
        Dim values() As String = Nothing
        Dim CR As String = ControlChars.CrLf
        Dim i As Integer = 0

        Try
            cboGroupName.Properties.Items.Clear()
            ' Creates the service object if no earlier call has, using the stored URL and
            ' millisecond timeout.
            If ws Is Nothing Then
                ws = New LanreVex.LanreVexWebServices
                ws.Url = m_WebServiceURL
                ws.Timeout = m_Timeout
            End If
            values = ws.GetEditorGroupList(NorteVo.Globals.GenCert("GetEditorGroupList"))
            If values IsNot Nothing Then
                ' An empty array (upper bound -1) adds nothing; only the first element is examined
                ' for the error marker.
                If values.GetUpperBound(0) >= 0 Then
                    If values(0) Is Nothing Then values(0) = ""
                    If values(0).StartsWith("[ERROR]") Then
                        NorteVo.Globals.bsMessageBox("Unable to derive the list of groups" & CR & CR & values(0), bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Else
                        ' Nothing entries become "" so Trim cannot fail, and whitespace-only names
                        ' are left out of the list.
                        For i = 0 To values.GetUpperBound(0)
                            If values(i) Is Nothing Then values(i) = ""
                            If values(i).Trim <> "" Then
                                cboGroupName.Properties.Items.Add(values(i))
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            retValue = False
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the folder for editor XML files from the home path the server reports: "C:\Home"
    ''' becomes "C:\Home\Applications\ControlCenter\Editors\".
    ''' </summary>
    Public Function GetEditorsPath() As String
        Dim path As String = ws.GetBlueSkyHome(NorteVo.Globals.GenCert("GetBlueSkyHome"))
        ' Adds a trailing backslash only when it is missing, so "C:\Home\" does not end up with a
        ' doubled separator.
        If path(path.Length - 1) <> "\" Then path = path & "\"
        path = path & "Applications\ControlCenter\Editors\"
        Return path
    End Function

    ''' <summary>
    ''' Returns True when the value holds any of the punctuation in the list; spaces and letters
    ''' pass, so "My Editor" is False and "Sales-East" is True because of the hyphen.
    ''' </summary>
    Public Function ContainsSpecialChars(ByVal value As String) As Boolean
        Dim specialChars() As Char = {"."c, ","c, "<"c, ">"c, ":"c, "?"c, """"c, "/"c, "~"c, "^"c, "&"c, "*"c, "("c, ")"c, "-"c, "+"c, "="c, "|"c, "\"c}

        If value.IndexOfAny(specialChars) >= 0 Then
            Return True
        End If
        Return False
    End Function

    Private Sub llDatabaseConnection_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDatabaseConnection.LinkClicked
        ShowDatabaseWizard()
    End Sub

    Private Sub btnGetTables_Click(sender As System.Object, e As System.EventArgs) Handles btnGetTables.Click
        ShowDatabaseWizard()
    End Sub

    ''' <summary>
    ''' Lets the user edit the source SQL in the visual query builder or a plain text editor, then
    ''' rebuilds the fields grid when the text changed.
    ''' </summary>
    Private Sub llSourceSQL_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSourceSQL.LinkClicked
        Dim ssql As AskSQLEditorOrTextEditor = Nothing
        Dim s As String = ""
        Dim REPLACECR As String = ControlChars.CrLf
        Dim REPLACELF As String = ControlChars.Lf
        Dim v As String
        Dim defaultSQL As String
        Dim tw As TextEditorWindow = Nothing
        Dim VQB As BrasaZa.VisualQueryBuilder = Nothing
        Dim screenWidth As Integer
        Dim screenHeight As Integer

        Try
            defaultSQL = Me.llSourceSQL.Text

            ' The prompt decides which editor opens; if neither result is chosen, nothing changes.
            ssql = New AskSQLEditorOrTextEditor
            ssql.ShowDialog()
            If ssql.Result = AskSQLEditorOrTextEditor.Results.QueryBuilder Then
                VQB = New BrasaZa.VisualQueryBuilder(m_CurrentConnection, Me.llSourceSQL.Text, "")
                ' The builder is sized at 70% of the primary screen and positioned from this
                ' form's size: on 1920x1080 with an 800x600 form it is 1344x756 at left 560, top
                ' 120.
                screenWidth = Screen.PrimaryScreen.Bounds.Width
                screenHeight = Screen.PrimaryScreen.Bounds.Height
                VQB.Width = CInt(screenWidth * 0.7)
                VQB.Height = CInt(screenHeight * 0.7)
                VQB.Left = CInt((screenWidth - Me.Width) / 2)
                VQB.Top = CInt((screenHeight - Me.Height) / 4)
                VQB.ShowDialog()

                If VQB.Status = True Then
                    v = VQB.SQL
                    llSourceSQL.Text = VQB.SQL

                    ' The comparison ignores case, so "select a from t" changed to "SELECT A FROM
                    ' T" does not trigger a schema query.
                    If defaultSQL.ToUpper <> v.ToUpper Then
                        Try
                            Me.Cursor = Cursors.WaitCursor
                            SyncFieldsBasedOnSQL()
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                        End Try
                    End If
                End If
            End If

            ' Checked separately from the QueryBuilder branch; only one of the two results can be
            ' chosen in the prompt.
            If ssql.Result = AskSQLEditorOrTextEditor.Results.TextEditor Then
                s = Me.llSourceSQL.Text
                ' Normalises line endings to CRLF: CRLF is first folded to LF, then every LF is
                ' expanded, so "a\nb\r\nc" becomes "a\r\nb\r\nc".
                s = s.Replace(REPLACECR, REPLACELF)
                s = s.Replace(REPLACELF, REPLACECR)
                tw = New TextEditorWindow(s)
                tw.ShowInsertGroupParameterButton = True
                tw.ShowDialog()
                ' A cancelled text editor leaves the SQL and the grid untouched.
                If tw.status = True Then
                    v = tw.InputText
                    Me.llSourceSQL.Text = tw.InputText

                    If defaultSQL.ToUpper <> v.ToUpper Then
                        Try
                            Me.Cursor = Cursors.WaitCursor
                            SyncFieldsBasedOnSQL()
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Me.Cursor = Cursors.Default
            tw = Nothing
            VQB = Nothing
            ssql = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs the database wizard; on success it adopts the chosen connection, sets the update table
    ''' from the first chosen table, may regenerate the SELECT, and resyncs the fields.
    ''' </summary>
    Private Sub ShowDatabaseWizard()
        Dim newTable As Boolean = False

        ' Records whether the grid is empty before the wizard, because SyncFields adds rows; key
        ' fields are set afterwards only for a grid that started empty.
        If m_FieldsDT Is Nothing Then
            newTable = True
        Else
            If m_FieldsDT.Rows.Count = 0 Then newTable = True
        End If

        Using dbw As New DatabaseWizard
        dbw.LoadFromConnectionObject(m_CurrentConnection)
        dbw.ShowDialog()

        ' When the wizard is cancelled, the current connection and SQL stay as they were.
        If dbw.Status Then
            m_CurrentConnection = dbw.ConnectionObject()
            Me.llDatabaseConnection.Text = m_CurrentConnection.BuildConnectString(False, True)
            If m_CurrentConnection.DefaultDateFormat Is Nothing Then
                m_CurrentConnection.DefaultDateFormat = ""
            End If
            Me.lblDateFormat.Text = m_CurrentConnection.DefaultDateFormat

            ' Only the first table in the wizard's list is used for the update table name and the
            ' generated SELECT.
            If dbw.Tables IsNot Nothing Then
                If dbw.Tables(0) IsNot Nothing Then
                    txtTableNameToUpdate.Text = dbw.Tables(0).SimpleTableName
                    ' Empty SQL is replaced without asking; existing SQL is replaced only when the
                    ' user answers Yes.
                    If llSourceSQL.Text.Trim = "" Then
                        llSourceSQL.Text = dbw.Tables(0).BuildSQLSelect(DatabaseClasses.TableObject.SQLFormattingTypes.None)
                    ElseIf NorteVo.Globals.bsMessageBox("Overwrite SQL Select Statement to reflect any changes?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Overwrite?") = bsMsgBox.ReturnValues.Yes Then
                        llSourceSQL.Text = dbw.Tables(0).BuildSQLSelect(DatabaseClasses.TableObject.SQLFormattingTypes.None)
                    End If
                    ' The key columns from the table structure are applied only after a successful
                    ' resync, so the rows to mark already exist.
                    If Me.SyncFieldsBasedOnSQL() Then
                        If newTable Then
                            SetPrimaryKey(dbw.Tables(0).FileStructure)
                        End If
                    End If
                End If
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Connects with m_CurrentConnection, asks the database for the result columns of the current
    ''' source SQL, and merges them into the grid through SyncFields; returns False only when a step
    ''' throws.
    ''' </summary>
    Private Function SyncFieldsBasedOnSQL() As Boolean
        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim cn As Data.Common.DbConnection = Nothing
        Dim fsc As FileStructureCollection
        Dim retValue As Boolean = True

        Try
            ' A new DBInstance is made per call and closed in Finally whether or not the schema
            ' query succeeds.
            dbi = New DatabaseClasses.DBInstance(m_CurrentConnection.BuildConnectString, m_CurrentConnection.ConnectionType)
            cn = dbi.Connect

            ' A connection that is neither open nor connecting is reported with its state, and the
            ' grid is left as it was.
            If cn.State = ConnectionState.Open Or cn.State = ConnectionState.Connecting Then
                fsc = dbi.GetQuerySchema(Me.llSourceSQL.Text, m_CurrentConnection.GetDBTypeMappingName)
                Me.SyncFields(fsc)
            Else
                NorteVo.Globals.bsMessageBox("Unable to connect to the database. Current state = " & cn.State.ToString, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If

        Catch ex As Exception
            retValue = False
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If dbi IsNot Nothing Then
                dbi.Close()
                dbi = Nothing
            End If
        End Try
        Return retValue
    End Function


    ''' <summary>
    ''' Merges the query's columns into m_FieldsDT, matching names case-insensitively: existing rows
    ''' keep their settings, new columns get default rows, vanished columns are dropped, and the
    ''' result is reordered to follow the query. With rows A and B and a query returning B then C, C
    ''' is added, A is removed, and the grid ends as B, C.
    ''' </summary>
    Private Sub SyncFields(ByVal fsc As FileStructureCollection)
        Dim fs As FileStructure = Nothing
        Dim ht As New Hashtable
        Dim newRow As DataRow
        Dim fld As String = ""
        Dim rowsToDelete As New ArrayList()
        Dim rowsToAdd As New ArrayList()

        ' Collects the upper-cased names already present so existing settings are kept; rows with
        ' a null FIELDNAME are not collected.
        If m_FieldsDT IsNot Nothing Then
            For Each newRow In m_FieldsDT.Rows
                If Not IsDBNull(newRow.Item("FIELDNAME")) Then
                    fld = CStr(newRow.Item("FIELDNAME"))
                    fld = fld.ToUpper
                    If ht.Item(fld) Is Nothing Then ht.Add(fld, fld)
                End If
            Next
        End If

        ' Each new column gets a default row; columns not set here, such as ISIDENTITY and
        ' SEQUENCECODE, stay DBNull and are saved later as False and "".
        For Each fs In fsc
            fld = fs.SimpleColumnName
            fld = fld.ToUpper
            If ht.Item(fld) Is Nothing Then
                newRow = m_FieldsDT.NewRow
                newRow.Item("FIELDNAME") = fs.SimpleColumnName
                newRow.Item("ISKEYFIELD") = False
                ' Only Number and DateTime map to their own format types; every other generic type
                ' is stored as a string field.
                Select Case fs.GetGenericDataType
                    Case FileStructure.GenericDataTypes.Number
                        newRow.Item("FORMATTYPE") = NUMBER_TYPE
                    Case FileStructure.GenericDataTypes.DateTime
                        newRow.Item("FORMATTYPE") = DATE_TYPE
                    Case FileStructure.GenericDataTypes.Number
                        newRow.Item("FORMATTYPE") = NUMBER_TYPE
                    Case Else
                        newRow.Item("FORMATTYPE") = STRING_TYPE
                End Select
                newRow.Item("FORMATMASK") = ""
                newRow.Item("CAPTION") = fs.SimpleColumnName
                newRow.Item("ISHIDDEN") = False
                newRow.Item("ISEDITABLE") = True
                ' New fields start 75 wide, white background with horizontal gradient, black text,
                ' visible and editable, not a key.
                newRow.Item("WIDTH") = 75
                newRow.Item("BACKCOLOR") = System.Drawing.Color.White
                newRow.Item("BACKCOLOR2") = System.Drawing.Color.White
                newRow.Item("GRADIENTTYPE") = "Horizontal"
                newRow.Item("FORECOLOR") = System.Drawing.Color.Black
                newRow.Item("ISCOMBOLIST") = False
                newRow.Item("DEFAULTVALUE") = ""
                newRow.Item("FIXEDLEFT") = False
                newRow.Item("COMBOLOV") = ""
                ' Adding the name here stops a second column of the same name in the query from
                ' adding a second row.
                ht.Add(fld, fld)
                Me.m_FieldsDT.Rows.Add(newRow)
            End If
        Next

        ' Now let's remove any fields that no longer exist
        ht = Nothing
        ht = New Hashtable
        ' Builds the set of names the query now returns, upper-cased so "id" and "ID" count as the
        ' same field.
        For Each fs In fsc
            fld = fs.SimpleColumnName
            fld = fld.ToUpper
            If ht.Item(fld) Is Nothing Then
                ht.Add(fld, fld)
            End If
        Next

        ' Rows are collected first and removed after the loop, since removing during the For Each
        ' over Rows would change the collection being enumerated.
        For Each newRow In m_FieldsDT.Rows
            If Not IsDBNull(newRow.Item("FIELDNAME")) Then
                fld = CStr(newRow.Item("FIELDNAME"))
                fld = fld.ToUpper
                If ht.Item(fld) Is Nothing Then
                    rowsToDelete.Add(newRow)
                End If
            End If
        Next

        For Each newRow In rowsToDelete
            m_FieldsDT.Rows.Remove(newRow)
        Next

        ' Snapshots the surviving rows before ConfigureFieldsDataTable replaces m_FieldsDT with an
        ' empty table.
        For Each newRow In Me.m_FieldsDT.Rows
            rowsToAdd.Add(newRow)
        Next

        ConfigureFieldsDataTable()

        ' Re-adds rows in the query's column order; a row with a null FIELDNAME matches no column
        ' and is not carried over.
        For Each fs In fsc
            For Each newRow In rowsToAdd
                If fs.SimpleColumnName.ToUpper = newRow.Item("FIELDNAME").ToString.ToUpper Then
                    ' The values are copied with ItemArray because a DataRow that belongs to the
                    ' old table cannot be added to the new one.
                    m_FieldsDT.Rows.Add(newRow.ItemArray)
                    ' The matched row is removed and the inner loop left at once, so the
                    ' enumeration does not continue over the changed list and a duplicate column
                    ' name gets at most one row.
                    rowsToAdd.Remove(newRow)
                    Exit For
                End If
            Next
        Next

        ' The group-by choices are refreshed from the new rows, then the grid is rebound to the
        ' new table.
        FillGroupByCombo()

        grd.DataSource = m_FieldsDT
        grd.RefreshDataSource()

        BestFitGridColumns()
    End Sub

    ''' <summary>
    ''' Offers every non-null field name as a group-by choice; must run after m_FieldsDT is rebuilt.
    ''' </summary>
    Private Sub FillGroupByCombo()
        Me.txtGroupByField.Properties.Items.Clear()
        Dim r As DataRow
        For Each r In m_FieldsDT.Rows
            If Not IsDBNull(r.Item("FIELDNAME")) Then
                Me.txtGroupByField.Properties.Items.Add(r.Item("FIELDNAME"))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks as key fields the rows whose names match the key columns of the table structure, but
    ''' only when no row is a key yet.
    ''' </summary>
    Private Sub SetPrimaryKey(ByVal fsc As FileStructureCollection)
        Dim r As DataRow = Nothing
        Dim fname As String = ""

        Try
            If m_FieldsDT Is Nothing Then
                Exit Sub
            End If
            ' Any row already marked as key stops the method, so keys chosen by the user are never
            ' overridden.
            For Each r In m_FieldsDT.Rows
                If Not IsDBNull(r.Item("ISKEYFIELD")) Then
                    If CBool(r.Item("ISKEYFIELD")) Then
                        Exit Sub ' nothing needs to be set
                    End If
                End If
            Next
            ' Every key column in the structure is marked, so a composite key sets several rows;
            ' names match case-insensitively.
            For Each fs As FileStructure In fsc
                If fs.IsKey Then
                    ' Set primary key in the datatable
                    For Each r In m_FieldsDT.Rows
                        If Not IsDBNull(r.Item("FIELDNAME")) Then
                            fname = CStr(r.Item("FIELDNAME"))
                            fname = fname.ToUpper
                            If fname = fs.SimpleColumnName.ToUpper Then
                                r.Item("ISKEYFIELD") = True
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
            grd.RefreshDataSource()
            BestFitGridColumns()

        Catch ex As Exception
            ' Don't care if this part fails silently
        End Try
    End Sub

    ''' <summary>
    ''' Best-fits all columns, then fixes the list column at 100; DoEvents lets pending window
    ''' messages run so the grid redraws.
    ''' </summary>
    Private Sub BestFitGridColumns()
        GridView1.BestFitColumns()
        GridView1.Columns("COMBOLOV").Width = 100
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Fetches the editor at EditorPath from the server and deserializes its XML; on a server error
    ''' it shows the message and returns Nothing. When the service check fails, m_EditorConfig is
    ''' left as it was and returned.
    ''' </summary>
    Public Function OpenEditorFromServer(ByVal EditorPath As String) As GenericTableEditorConfig
        Dim retValue As Boolean = False
        Dim s As String = ""

        Dim ep As NorteVo.Parsers.GetEditor
        Dim gtecf As GenericTableEditorConfigFunctions
        Dim xml As String = ""
        Dim fullpath As String = ""

        ' m_EditorConfig is cleared before the request, so an exception from the service call
        ' leaves it Nothing.
        If ValidateWebServices() Then
            m_EditorConfig = Nothing
            s = ws.GetEditor(EditorPath, False, NorteVo.Globals.GenCert("GetEditor"))
            ep = New NorteVo.Parsers.GetEditor(s, m_AppSeparator)
            ' Only a DataString reply carries editor XML; any other return type is treated as an
            ' error.
            If ep.ReturnType = Parsers.ReturnTypes.DataString Then
                gtecf = New GenericTableEditorConfigFunctions(Nothing)
                xml = ep.EditorConfigXML
                m_EditorConfig = gtecf.DeserializeFromText(xml)
            Else
                NorteVo.Globals.bsMessageBox(ep.ErrorMessage, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                m_EditorConfig = Nothing
            End If
        End If
        Return m_EditorConfig
    End Function

    ''' <summary>
    ''' Copies every setting of m_EditorConfig into the controls and builds the fields grid; an
    ''' empty configuration is created first when there is none.
    ''' </summary>
    Private Sub LoadEditor()
        Dim ex As Exception

        Try
            ' Guards the case where both constructors ended with no configuration, for example
            ' after a failed server load.
            If m_EditorConfig Is Nothing Then
                m_EditorConfig = New GenericTableEditorConfig
            End If

            Me.lblID.Text = m_EditorConfig.Id.ToString
            m_CurrentID = m_EditorConfig.Id
            txtConfigName.Text = m_EditorConfig.ConfigName
            txtConfigDesc.Text = m_EditorConfig.ConfigDesc
            cboGroupName.EditValue = m_EditorConfig.GroupName
            ' A configuration with no connection gets an empty one and "{none}" as the link text.
            If m_EditorConfig.Connection Is Nothing Then
                m_EditorConfig.Connection = New DBInstance.DatabaseClasses.ConnectionObject
                llDatabaseConnection.Text = "{none}"
            Else
                llDatabaseConnection.Text = m_EditorConfig.Connection.BuildConnectString(False, True)
            End If
            ' The combo's first entry is used for "DIRECT" and for any unknown value, the second
            ' for "WEBSERVICE".
            If m_EditorConfig.ConnectionType = "DIRECT" Then
                Me.cboConnectionTypes.SelectedIndex = 0
            ElseIf m_EditorConfig.ConnectionType = "WEBSERVICE" Then
                Me.cboConnectionTypes.SelectedIndex = 1
            Else
                Me.cboConnectionTypes.SelectedIndex = 0
            End If
            Me.txtTimeoutSeconds.Value = m_EditorConfig.TimeoutSeconds
            txtTableNameToUpdate.Text = m_EditorConfig.TableNameToUpdate
            llSourceSQL.Text = m_EditorConfig.TableSourceSQL
            txtHeaderText.Text = m_EditorConfig.HeaderText
            txtHeaderDesc.Text = m_EditorConfig.HeaderDesc
            chkIsReadOnly.Checked = m_EditorConfig.IsReadOnly
            chkShowGroupingPanel.Checked = m_EditorConfig.ShowGroupingPanel
            chkAllowAddRows.Checked = m_EditorConfig.AllowAddRows
            chkAllowDeleteRows.Checked = m_EditorConfig.AllowDeleteRows
            txtGroupByField.EditValue = m_EditorConfig.GroupByField
            txtGroupByFieldCaption.Text = m_EditorConfig.GroupByFieldCaption
            chkAllowGroupDelete.Checked = m_EditorConfig.AllowGroupDelete
            chkAllowGroupSaveAs.Checked = m_EditorConfig.AllowGroupSaveAs
            chkAllowNewGroups.Checked = m_EditorConfig.AllowNewGroups

            ' Must follow the settings above, because it reads m_EditorConfig.Fields and refills
            ' the group-by combo that txtGroupByField uses.
            BuildFieldsDataTable()

            ' The four gradient names offered in the grid's gradient column; rows store the chosen
            ' name as text.
            repGradientType.Items.Clear()
            repGradientType.Items.Add("Vertical")
            repGradientType.Items.Add("Horizontal")
            repGradientType.Items.Add("ForwardDiagonal")
            repGradientType.Items.Add("BackwardDiagonal")

        Catch ex
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces m_FieldsDT with a new empty table of 18 columns; the names must match those used in
    ''' SyncFields, BuildFieldsDataTable, SaveFieldsDataTable, repComboLOV and the grid columns.
    ''' </summary>
    Private Sub ConfigureFieldsDataTable()
        Dim c As DataColumn = Nothing

        m_FieldsDT = New DataTable("FIELDS")
        c = New DataColumn("FIELDNAME", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("ISKEYFIELD", GetType(Boolean))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("ISIDENTITY", GetType(Boolean))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("FORMATTYPE", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("FORMATMASK", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("CAPTION", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("ISHIDDEN", GetType(Boolean))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("ISEDITABLE", GetType(Boolean))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("WIDTH", GetType(Integer))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("BACKCOLOR", GetType(System.Drawing.Color))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("BACKCOLOR2", GetType(System.Drawing.Color))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("GRADIENTTYPE", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("FORECOLOR", GetType(System.Drawing.Color))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("ISCOMBOLIST", GetType(Boolean))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("COMBOLOV", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("DEFAULTVALUE", GetType(String))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("FIXEDLEFT", GetType(Boolean))
        m_FieldsDT.Columns.Add(c)
        c = New DataColumn("SEQUENCECODE", GetType(String))
        m_FieldsDT.Columns.Add(c)
    End Sub

    ''' <summary>
    ''' Fills a fresh m_FieldsDT with one row per stored field, turning enum values into the grid's
    ''' text and ARGB integers into Colors, and binds it to the grid.
    ''' </summary>
    Private Sub BuildFieldsDataTable()
        Dim s As String = ""
        Dim c As DataColumn = Nothing
        Dim r As DataRow = Nothing
        Dim f As GenericTableEditorField
        Dim i As Integer = 0
        Dim items() As String
        Dim val As String = ""
        Dim CR As String = ControlChars.CrLf
        Dim item As String

        ConfigureFieldsDataTable()

        For Each f In m_EditorConfig.Fields
            r = m_FieldsDT.NewRow
            r.Item("FIELDNAME") = f.FieldName
            r.Item("ISKEYFIELD") = f.IsKeyField
            r.Item("ISIDENTITY") = f.IsIdentity
            ' A FormatType outside these three leaves FORMATTYPE DBNull, which SaveFieldsDataTable
            ' reads as a string field.
            Select Case f.FormatType
                Case GenericTableEditorField.FormatTypes.AsString
                    r.Item("FORMATTYPE") = STRING_TYPE
                Case GenericTableEditorField.FormatTypes.AsNumeric
                    r.Item("FORMATTYPE") = NUMBER_TYPE
                Case GenericTableEditorField.FormatTypes.AsDate
                    r.Item("FORMATTYPE") = DATE_TYPE
            End Select
            r.Item("FORMATMASK") = f.FormatMask
            r.Item("CAPTION") = f.Caption
            r.Item("ISHIDDEN") = f.IsHidden
            r.Item("ISEDITABLE") = f.IsEditable
            r.Item("WIDTH") = f.Width
            ' Colors are stored as ARGB integers; FromArgb(-1) gives opaque white, the value
            ' SaveFieldsDataTable writes when BACKCOLOR is null.
            r.Item("BACKCOLOR") = System.Drawing.Color.FromArgb(f.BackColor)
            r.Item("BACKCOLOR2") = System.Drawing.Color.FromArgb(f.BackColor2)
            r.Item("GRADIENTTYPE") = f.GradientType
            r.Item("FORECOLOR") = System.Drawing.Color.FromArgb(f.ForeColor)
            r.Item("ISCOMBOLIST") = f.IsComboList
            r.Item("DEFAULTVALUE") = f.DefaultValue
            r.Item("FIXEDLEFT") = f.FixedLeft
            r.Item("SEQUENCECODE") = f.SequenceCode
            If f.ComboSQL Is Nothing Then f.ComboSQL = ""
            ' COMBOLOV holds either the list's SQL, when the text starts with SELECT after
            ' trimming, or the fixed list items joined by CRLF.
            If f.ComboSQL.Trim.ToUpper.StartsWith("SELECT") Then
                r.Item("COMBOLOV") = f.ComboSQL
            Else
                If f.ComboArray Is Nothing Then
                    ReDim items(0)
                    f.ComboArray = items
                End If
                ' Blank items are skipped and each kept item ends with CRLF: {"Red", "", "Blue"}
                ' becomes "Red\r\nBlue\r\n".
                val = ""
                For i = 0 To f.ComboArray.GetUpperBound(0)
                    item = f.ComboArray(i)
                    If item Is Nothing Then item = ""
                    If item.Trim <> "" Then
                        val = val & item & CR
                    End If
                Next
                r.Item("COMBOLOV") = val
            End If
            m_FieldsDT.Rows.Add(r)
        Next

        grd.DataSource = m_FieldsDT
        grd.RefreshDataSource()
        FillGroupByCombo()
    End Sub

    ''' <summary>
    ''' Builds the configuration from the form, asks the server for an id when it is still -1,
    ''' serializes it to XML, saves it under the editors folder and then sets the user's shares;
    ''' returns False on any failed check or "[ERROR]" reply.
    ''' </summary>
    Public Function SaveEditorToServer() As Boolean
        Dim retValue As Boolean = False
        Dim s As String = ""
        Dim gtecf As GenericTableEditorConfigFunctions
        Dim xml As String = ""
        Dim xmlpath As String = ""
        Dim gui As NorteVo.Parsers.GetUniqueId
        Dim status As String
        Dim ex As Exception

        If ValidateWebServices() Then
            Dim builtConfig As GenericTableEditorConfig = SaveEditor()
            ' If SaveEditor fails, m_EditorConfig keeps the previous configuration.
            If builtConfig Is Nothing Then Return False
            m_EditorConfig = builtConfig

            ' The new id is written to the label and m_CurrentID too, so later saves and previews
            ' reuse it instead of requesting another.
            If m_EditorConfig.Id = -1 Then
                s = ws.GetUniqueId(NorteVo.Globals.GenCert("GetUniqueId"))
                gui = New NorteVo.Parsers.GetUniqueId(s, m_AppSeparator)
                m_EditorConfig.Id = gui.UID
                lblID.Text = m_EditorConfig.Id.ToString
                m_CurrentID = m_EditorConfig.Id
            End If
            gtecf = New GenericTableEditorConfigFunctions(m_EditorConfig)
            xml = gtecf.SerializeToText
            ' The file name joins the configuration name and id: name "Sales" with id 42 gives
            ' "...\Editors\Sales_42.xml".
            xmlpath = GetEditorsPath() & m_EditorConfig.ConfigName & "_" & m_EditorConfig.Id.ToString & ".xml"
            ' The date is sent as month/day/year text, with the current user's id and the group
            ' name.
            s = ws.SaveEditor(m_EditorConfig.Id, xmlpath, xml, False, m_EditorConfig.ConfigDesc, m_CurrentUserId, Format(Now, "MM/dd/yyyy"), m_EditorConfig.GroupName, NorteVo.Globals.GenCert("SaveEditor"))
            If s.StartsWith("[ERROR]") Then
                retValue = False
                s = s.Replace("[ERROR]" & m_AppSeparator, "")
                NorteVo.Globals.bsMessageBox(s, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Else
                retValue = True
                ' Shares are set only after a successful save; a failure here still returns False
                ' though the editor was saved.
                s = ws.SetEditorSharesForUser(m_EditorConfig.Id, m_CurrentUserId, NorteVo.Globals.GenCert("SetEditorSharesForUser"))
                If s.StartsWith("[ERROR]") Then
                    retValue = False
                    s = s.Replace("[ERROR]" & m_AppSeparator, "")
                    NorteVo.Globals.bsMessageBox(s, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                End If
            End If
        End If
        Return retValue
    End Function

    Public Function SaveEditorLocal() As Boolean
    End Function

    ''' <summary>
    ''' Builds a fresh config from the form instead of editing m_EditorConfig. If a step throws, the
    ''' message is shown and Nothing is returned.
    ''' </summary>
    Private Function SaveEditor() As GenericTableEditorConfig
        Dim gtec As GenericTableEditorConfig = Nothing
        Dim ex As Exception
        Dim s As String = ""

        Try

            gtec = New GenericTableEditorConfig
            gtec.Id = m_CurrentID
            gtec.ConfigName = txtConfigName.Text
            gtec.ConfigDesc = txtConfigDesc.Text
            ' A group combo with no value gives Nothing for GroupName.
            gtec.GroupName = CStr(cboGroupName.EditValue)

            gtec.TableNameToUpdate = txtTableNameToUpdate.Text
            gtec.TableSourceSQL = llSourceSQL.Text

            gtec.IsReadOnly = chkIsReadOnly.Checked
            gtec.AllowAddRows = chkAllowAddRows.Checked
            gtec.AllowDeleteRows = chkAllowDeleteRows.Checked
            gtec.ShowGroupingPanel = chkShowGroupingPanel.Checked
            gtec.HeaderText = txtHeaderText.Text
            gtec.HeaderDesc = txtHeaderDesc.Text
            gtec.GroupByField = CStr(txtGroupByField.EditValue)
            gtec.GroupByFieldCaption = txtGroupByFieldCaption.Text
            gtec.AllowGroupDelete = chkAllowGroupDelete.Checked
            gtec.AllowGroupSaveAs = chkAllowGroupSaveAs.Checked
            gtec.AllowNewGroups = chkAllowNewGroups.Checked
            gtec.ConnectionType = cboConnectionTypes.Text
            gtec.TimeoutSeconds = CInt(txtTimeoutSeconds.Value)
            gtec.Connection = m_CurrentConnection.Clone

            SaveFieldsDataTable(gtec)

        Catch ex
            gtec = Nothing
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
        Return gtec
    End Function

    ''' <summary>
    ''' Rebuilds c.Fields from m_FieldsDT, one field per row with a non-null FIELDNAME, applying a
    ''' default wherever a cell is DBNull.
    ''' </summary>
    Private Sub SaveFieldsDataTable(ByRef c As GenericTableEditorConfig)
        Dim s As String = ""
        Dim r As DataRow = Nothing
        Dim f As GenericTableEditorField
        Dim i As Integer = 0
        Dim items() As String
        Dim val As String = ""
        Dim CR As String = ControlChars.CrLf

        ' Existing fields are discarded, so the grid is the only source of the saved field list.
        c.Fields = Nothing
        c.Fields = New GenericTableEditorFields

        For Each r In m_FieldsDT.Rows
            f = New GenericTableEditorField
            If Not IsDBNull(r.Item("FIELDNAME")) Then
                f.FieldName = CStr(r.Item("FIELDNAME"))
                If Not IsDBNull(r.Item("ISKEYFIELD")) Then
                    f.IsKeyField = CBool(r.Item("ISKEYFIELD"))
                Else
                    f.IsKeyField = False
                End If
                If Not IsDBNull(r.Item("ISIDENTITY")) Then
                    f.IsIdentity = CBool(r.Item("ISIDENTITY"))
                Else
                    f.IsIdentity = False
                End If

                ' A FORMATTYPE text other than the three constants leaves the field's FormatType
                ' at its default.
                If Not IsDBNull(r.Item("FORMATTYPE")) Then
                    Select Case r.Item("FORMATTYPE")
                        Case STRING_TYPE
                            f.FormatType = GenericTableEditorField.FormatTypes.AsString
                        Case NUMBER_TYPE
                            f.FormatType = GenericTableEditorField.FormatTypes.AsNumeric
                        Case DATE_TYPE
                            f.FormatType = GenericTableEditorField.FormatTypes.AsDate
                    End Select
                Else
                    f.FormatType = GenericTableEditorField.FormatTypes.AsString
                End If

                ' UseFormat follows the mask: a blank or null mask turns formatting off.
                If Not IsDBNull(r.Item("FORMATMASK")) Then
                    f.FormatMask = CStr(r.Item("FORMATMASK"))
                    If f.FormatMask.Trim = "" Then
                        f.UseFormat = False
                    Else
                        f.UseFormat = True
                    End If
                Else
                    f.FormatMask = ""
                    f.UseFormat = False
                End If

                ' A blank or null caption falls back to the field name.
                If Not IsDBNull(r.Item("CAPTION")) Then
                    f.Caption = CStr(r.Item("CAPTION"))
                    If f.Caption.Trim = "" Then f.Caption = f.FieldName
                Else
                    f.Caption = f.FieldName
                End If

                If Not IsDBNull(r.Item("ISHIDDEN")) Then
                    f.IsHidden = CBool(r.Item("ISHIDDEN"))
                Else
                    f.IsHidden = False
                End If

                If Not IsDBNull(r.Item("ISEDITABLE")) Then
                    f.IsEditable = CBool(r.Item("ISEDITABLE"))
                Else
                    f.IsEditable = True
                End If

                ' A width of zero or less, or a null one, becomes 75, the same default SyncFields
                ' uses.
                If Not IsDBNull(r.Item("WIDTH")) Then
                    f.Width = CInt(r.Item("WIDTH"))
                    If f.Width <= 0 Then f.Width = 75
                Else
                    f.Width = 75
                End If

                ' -1 is the ARGB value of opaque white, matching the White default given to new
                ' rows.
                If Not IsDBNull(r.Item("BACKCOLOR")) Then
                    f.BackColor = CType(r.Item("BACKCOLOR"), System.Drawing.Color).ToArgb
                Else
                    f.BackColor = -1
                End If

                If Not IsDBNull(r.Item("BACKCOLOR2")) Then
                    f.BackColor2 = CType(r.Item("BACKCOLOR2"), System.Drawing.Color).ToArgb
                Else
                    f.BackColor2 = -1
                End If

                If Not IsDBNull(r.Item("FORECOLOR")) Then
                    f.ForeColor = CType(r.Item("FORECOLOR"), System.Drawing.Color).ToArgb
                Else
                    f.ForeColor = System.Drawing.Color.Black.ToArgb
                End If

                ' A null gradient leaves the field's GradientType at its default.
                If Not IsDBNull(r.Item("GRADIENTTYPE")) Then f.GradientType = CStr(r.Item("GRADIENTTYPE"))

                If Not IsDBNull(r.Item("ISCOMBOLIST")) Then
                    f.IsComboList = CBool(r.Item("ISCOMBOLIST"))
                Else
                    f.IsComboList = False
                End If

                ' Text starting with SELECT is kept as the list SQL with a one-slot empty array;
                ' any other text is split into fixed items.
                If Not IsDBNull(r.Item("COMBOLOV")) Then
                    val = CStr(r.Item("COMBOLOV"))
                    If val.Trim.ToUpper.StartsWith("SELECT") Then
                        ReDim items(0)
                        f.ComboArray = items
                        f.ComboSQL = val
                    Else
                        ' Splits on line breaks after folding CRLF to LF: "Red\r\nBlue\r\n" gives
                        ' {"Red", "Blue", ""}; the trailing empty item is skipped again when
                        ' BuildFieldsDataTable reloads it.
                        val = val.Replace(vbCrLf, vbLf)
                        items = val.Split(New Char() {CChar(vbLf)})
                        f.ComboArray = Nothing
                        ReDim f.ComboArray(items.GetUpperBound(0))
                        For i = 0 To items.GetUpperBound(0)
                            f.ComboArray(i) = items(i)
                        Next
                    End If
                Else
                    ReDim items(0)
                    f.ComboArray = items
                    f.ComboSQL = CStr(0)
                End If

                If Not IsDBNull(r.Item("DEFAULTVALUE")) Then
                    f.DefaultValue = CStr(r.Item("DEFAULTVALUE"))
                Else
                    f.DefaultValue = ""
                End If

                If Not IsDBNull(r.Item("FIXEDLEFT")) Then
                    f.FixedLeft = CBool(r.Item("FIXEDLEFT"))
                Else
                    f.FixedLeft = False
                End If
                If Not IsDBNull(r.Item("SEQUENCECODE")) Then
                    f.SequenceCode = CStr(r.Item("SEQUENCECODE"))
                Else
                    f.SequenceCode = ""
                End If
                c.Fields.Add(f)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks the name before saving: it must be non-blank and free of the characters
    ''' ContainsSpecialChars lists.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If txtConfigName.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Invalid configuration name. Please provide a name for this Editor", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If

        If ContainsSpecialChars(txtConfigName.Text) Then
            NorteVo.Globals.bsMessageBox("Invalid configuration name. Please remove special characters from the name", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If

        ' The form stays open when the save fails so the user can correct and retry.
        If SaveEditorToServer() = False Then
            Exit Sub
        End If
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the editor from the current, unsaved form contents; Cleanup in Finally releases the
    ''' runtime form even when RunEditor throws.
    ''' </summary>
    Private Sub btnPreviewEditor_Click(sender As System.Object, e As System.EventArgs) Handles btnPreviewEditor.Click
        Dim previewConfig As BrasaZa.GenericTableEditorConfig = Nothing
        Dim editingForm As GenericEditorRuntime = Nothing
        Try
            previewConfig = SaveEditor()
            If previewConfig Is Nothing Then Exit Sub
            editingForm = New GenericEditorRuntime(previewConfig, m_WebServiceURL)
            editingForm.UserId = m_CurrentUserId
            editingForm.UserName = m_CurrentUserName
            editingForm.RunEditor()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If editingForm IsNot Nothing Then
                editingForm.Cleanup()
                editingForm = Nothing
            End If
        End Try
    End Sub

    Private Sub btnSharing_Click(sender As System.Object, e As System.EventArgs) Handles btnSharing.Click
        Dim shareForm As ShareObjectForm = Nothing
        Try
            ' Sharing needs a server id, so a new editor is saved first; the share form opens only
            ' when that save succeeds.
            If m_EditorConfig.Id = -1 Then
                If Not SaveEditorToServer() Then
                    NorteVo.Globals.bsMessageBox("An error occurred while saving this editor.  The editor must be saved first before the system can store access information", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Warning")
                    Exit Sub
                End If
            End If
            shareForm = New ShareObjectForm(m_WebServiceURL, m_EditorConfig.Id, m_EditorConfig.ConfigName, m_CurrentUserName, m_CurrentUserId, ShareObjectForm.SharedObjectTypes.Editor)
            shareForm.ShowDialog()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            shareForm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Edits the list values of the focused grid row, through the query builder or a text editor,
    ''' and writes the result back to its COMBOLOV cell.
    ''' </summary>
    Private Sub repComboLOV_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles repComboLOV.ButtonClick
        Dim ssql As AskSQLEditorOrTextEditor = Nothing
        Dim s As String = ""
        Dim REPLACECR As String = ControlChars.CrLf
        Dim REPLACELF As String = ControlChars.Lf
        Dim v As String
        Dim defaultSQL As String
        Dim tw As TextEditorWindow = Nothing
        Dim VQB As BrasaZa.VisualQueryBuilder = Nothing
        Dim screenWidth As Integer
        Dim screenHeight As Integer

        Try
            ' A null cell gives Nothing from CStr, so it is replaced with "" before Replace and
            ' the editors use it.
            defaultSQL = CStr(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "COMBOLOV"))
            If defaultSQL Is Nothing Then defaultSQL = ""

            ssql = New AskSQLEditorOrTextEditor
            ssql.ShowDialog()
            If ssql.Result = AskSQLEditorOrTextEditor.Results.QueryBuilder Then
                ' The builder starts from the cell's text and uses the same connection and
                ' placement as the source SQL editor.
                VQB = New BrasaZa.VisualQueryBuilder(m_CurrentConnection, defaultSQL, "")
                screenWidth = Screen.PrimaryScreen.Bounds.Width
                screenHeight = Screen.PrimaryScreen.Bounds.Height
                VQB.Width = CInt(screenWidth * 0.7)
                VQB.Height = CInt(screenHeight * 0.7)
                VQB.Left = CInt((screenWidth - Me.Width) / 2)
                VQB.Top = CInt((screenHeight - Me.Height) / 4)
                VQB.ShowDialog()

                If VQB.Status = True Then
                    v = VQB.SQL
                    GridView1.SetRowCellValue(GridView1.FocusedRowHandle, "COMBOLOV", v)
                End If
            End If

            ' The text editor opens here without the group-parameter button, and changing the list
            ' does not resync the fields.
            If ssql.Result = AskSQLEditorOrTextEditor.Results.TextEditor Then
                s = defaultSQL
                s = s.Replace(REPLACECR, REPLACELF)
                s = s.Replace(REPLACELF, REPLACECR)
                tw = New TextEditorWindow(s)
                tw.ShowDialog()
                If tw.status = True Then
                    v = tw.InputText
                    GridView1.SetRowCellValue(GridView1.FocusedRowHandle, "COMBOLOV", v)
                End If
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Me.Cursor = Cursors.Default
            tw = Nothing
            VQB = Nothing
            ssql = Nothing
        End Try
    End Sub

End Class
