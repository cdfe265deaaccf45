' Lets the user type new group-field combinations into a grid and inserts each one into the
' forecast table `<Id>_FORECAST`, once for every date grouping that the forecast already holds. On
' load the form connects and reads the table schema. It then builds an in-memory DataTable from
' the definition's group fields, plus hidden bookkeeping columns and a visible status column. Each
' group-field column gets a combo box filled with the values already stored in the table. OK runs
' ValidateItems first and calls AddItems only when no row has an error; AddItems runs all the
' INSERTs as one transaction on the connection opened by Connect. Cleanup closes that connection
' and is left for the caller to invoke.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports System.Text

Public Class ForecastAddItems

    ''' <summary>
    ''' Both objects are created in Connect and released in Cleanup. ForecastDB is also the
    ''' connection AddItems passes to RunNonQueryInTransaction, so Cleanup must not run before
    ''' saving is finished.
    ''' </summary>
    Private ForecastDBI As BrasaZa.DatabaseClasses.DBInstance
    Private ForecastDB As Common.DbConnection
    ''' <summary>
    ''' Set to True in Connect only when the connection reports Connecting or Open. ConfigureGrid
    ''' and AttachComboBoxToGridColumn do nothing while it is False.
    ''' </summary>
    Private m_IsConnected As Boolean
    Private m_RowsPerTransaction As Integer
    Private m_Definition As ForecastDefinition
    Private m_ConnObject As ConnectionObject
    Private m_Status As Boolean
    ''' <summary>
    ''' Backs the grid. Each group field found in the schema gets one column, followed by DATA_TYPE,
    ''' RECORD_ID, USERNAME, DATE_MODIFIED and STATUS.
    ''' </summary>
    Private m_DataTable As DataTable
    ''' <summary>
    ''' Schema of the forecast table, read once in ConfigureGrid. ValidateItems and AddItems use
    ''' each entry's Value as per-row scratch space, clearing every Value before loading the next
    ''' row.
    ''' </summary>
    Private m_Schema As FileStructureCollection

    ''' <summary>
    ''' Status starts as False, so closing the form any way other than a successful OK reports that
    ''' nothing was added.
    ''' </summary>
    Public Sub New(ByVal Def As ForecastDefinition, ByVal DBConnObject As ConnectionObject)
        InitializeComponent()
        m_Status = False
        m_Definition = Def
        m_ConnObject = DBConnObject
    End Sub

    ''' <summary>
    ''' Connect must run before ConfigureGrid because the grid setup reads the schema through
    ''' ForecastDBI. Any exception in either step is shown in a message box, and the form stays open
    ''' with an empty grid.
    ''' </summary>
    Private Sub ForecastAddItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Connect()
            If m_IsConnected Then
                ConfigureGrid()
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OKDefault, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' True only after AddItems succeeded in btnOK_Click. The caller reads it after the form
    ''' closes.
    ''' </summary>
    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal value As Boolean)
            m_Status = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the DataTable, binds it to the grid and then adjusts the generated columns. Group
    ''' fields that GetBySimpleColumnName cannot find in the schema are skipped in both loops, so
    ''' they get no grid column at all.
    ''' </summary>
    Private Sub ConfigureGrid()
        Dim dc As DataColumn
        Dim drw As DataRow
        Dim ss As String
        Dim schemaColumn As FileStructure
        Dim GridC As DevExpress.XtraGrid.Columns.GridColumn
        Dim vartype As FileStructure.GenericDataTypes


        m_DataTable = New DataTable

        If m_IsConnected Then
            ' The table name is the definition Id with "_FORECAST" appended, the same name that
            ' ValidateItems and AddItems query and insert into.
            m_Schema = ForecastDBI.GetTableSchema(m_Definition.Id + "_FORECAST")

            'add the appropriate columns
            For Each ss In m_Definition.GroupFields
                schemaColumn = m_Schema.GetBySimpleColumnName(ss)
                If schemaColumn IsNot Nothing Then
                    ' Bool schema columns are held as Decimal and shown with a numeric format
                    ' further down. Text, DateTime and any other type map to String or DateTime,
                    ' so the grid itself rejects values of the wrong type as they are typed.
                    Select Case schemaColumn.GetGenericDataType
                        Case FileStructure.GenericDataTypes.Bool
                            dc = New DataColumn(ss, GetType(Decimal))
                        Case FileStructure.GenericDataTypes.Text
                            dc = New DataColumn(ss, GetType(String))
                        Case FileStructure.GenericDataTypes.DateTime
                            dc = New DataColumn(ss, GetType(DateTime))
                        Case Else
                            dc = New DataColumn(ss, GetType(String))
                    End Select
                    m_DataTable.Columns.Add(dc)
                End If
            Next

            'add additonal fields for the grid validation
            dc = New DataColumn("DATA_TYPE", GetType(String))
            ' These bookkeeping columns are not typed by the user. AddItems fills RECORD_ID,
            ' DATA_TYPE, USERNAME and DATE_MODIFIED itself, while STATUS receives validation
            ' messages and is never inserted.
            m_DataTable.Columns.Add(dc)
            dc = New DataColumn("RECORD_ID", GetType(Integer))
            m_DataTable.Columns.Add(dc)
            dc = New DataColumn("USERNAME", GetType(String))
            m_DataTable.Columns.Add(dc)
            dc = New DataColumn("DATE_MODIFIED", GetType(DateTime))
            m_DataTable.Columns.Add(dc)
            dc = New DataColumn("STATUS", GetType(String))
            m_DataTable.Columns.Add(dc)

            'now add one blank record
            drw = m_DataTable.NewRow
            ' One empty row is added so the user can start typing right away; further rows come
            ' from the grid's own new-row handling.
            m_DataTable.Rows.Add(drw)


            grd.DataSource = m_DataTable
            ' PopulateColumns creates one grid column per DataTable column. That is why the
            ' lookups by field name below can find them.
            GridView1.PopulateColumns()
            GridView1.OptionsCustomization.AllowGroup = False
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ColumnAutoWidth = False

            'setup the non-user viewable fields
            GridC = GridView1.Columns.Item("RECORD_ID")
            ' Each lookup is checked against Nothing, so a missing column is skipped instead of
            ' throwing.
            If GridC IsNot Nothing Then
                GridC.Visible = False
            End If

            GridC = GridView1.Columns.Item("DATA_TYPE")
            If GridC IsNot Nothing Then
                GridC.Visible = False
            End If

            GridC = GridView1.Columns.Item("USERNAME")
            If GridC IsNot Nothing Then
                GridC.Visible = False
            End If

            GridC = GridView1.Columns.Item("DATE_MODIFIED")
            If GridC IsNot Nothing Then
                GridC.Visible = False
            End If

            ' STATUS stays visible but read-only, pinned to the right edge with red text, so
            ' validation messages remain in view however far the user scrolls.
            GridC = GridView1.Columns.Item("STATUS")
            If GridC IsNot Nothing Then
                GridC.Visible = True
                GridC.Caption = "Validation Status"
                GridC.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right
                GridC.AppearanceCell.BackColor = Color.White
                GridC.AppearanceCell.BackColor2 = Color.Beige
                GridC.AppearanceCell.GradientMode = Drawing2D.LinearGradientMode.Vertical
                GridC.AppearanceCell.ForeColor = Color.Red
                GridC.OptionsColumn.AllowEdit = False
                GridC.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
                GridC.OptionsColumn.AllowMove = False
                GridC.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
                GridC.OptionsColumn.AllowShowHide = False
                GridC.Width = 150
            End If

            'set the caption on the column header for the group field columns
            For Each ss In m_Definition.GroupFields
                schemaColumn = m_Schema.GetBySimpleColumnName(ss)
                If schemaColumn IsNot Nothing Then
                    vartype = schemaColumn.GetGenericDataType
                    ' Group-field columns are editable but cannot be sorted, moved, merged or
                    ' hidden. The caption is the raw field name, and DateTime fields display using
                    ' the connection's default date format.
                    GridC = GridView1.Columns.Item(ss)
                    If GridC IsNot Nothing Then
                        GridC.OptionsColumn.AllowEdit = True
                        GridC.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
                        GridC.OptionsColumn.AllowMove = False
                        GridC.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
                        GridC.OptionsColumn.AllowShowHide = False
                        GridC.Width = 150

                        GridC.Caption = ss

                        'setup the column
                        Select Case vartype
                            Case FileStructure.GenericDataTypes.Bool
                                GridC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            Case FileStructure.GenericDataTypes.Text
                                GridC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                            Case FileStructure.GenericDataTypes.DateTime
                                GridC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                GridC.DisplayFormat.FormatString = m_ConnObject.DefaultDateFormat
                            Case Else
                                GridC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                        End Select

                        ' True keeps the combo's text box editable, so the user can enter a value
                        ' that is not yet in the table.
                        AttachComboBoxToGridColumn(GridC, m_Definition.Id + "_FORECAST", True)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces a column's editor with a combo box listing the distinct values already stored for
    ''' that field. It uses GROUP BY on the field, with a 10-second query timeout.
    ''' </summary>
    Private Sub AttachComboBoxToGridColumn(ByRef gc As DevExpress.XtraGrid.Columns.GridColumn, ByVal SourceTable As String, ByVal TextEditorEnabled As Boolean)
        Dim errString As String = ""
        Dim drw As DataRow
        Dim dt As DataTable
        Dim sql As String
        Dim tstring As String = ""
        Dim schema As New FileStructure
        Dim RowValueString As String

        Try
            If Me.m_IsConnected Then

                'get the data from the underlying data.

                sql = "SELECT " + schema.WrapColumnNameForSQL(gc.FieldName, Me.m_ConnObject.ConnectionType) + " FROM " + SourceTable + " GROUP BY " + schema.WrapColumnNameForSQL(gc.FieldName, Me.m_ConnObject.ConnectionType)
                dt = Me.ForecastDBI.RunQuery(sql, 10, errString)

                If errString Is Nothing Then errString = ""
                ' A non-empty error string, a Nothing result or zero rows all leave the column
                ' with its default editor, so the user can still type freely.
                If errString.Trim = "" Then
                    'no error
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Dim rd As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox

                            'enable text editing of the combo box by default
                            If TextEditorEnabled Then
                                rd.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                            Else
                                rd.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                            End If

                            For Each drw In dt.Rows


                                RowValueString = ""
                                If Not IsDBNull(drw.Item(0)) Then
                                    RowValueString = drw.Item(0).ToString
                                End If
                                If RowValueString Is Nothing Then RowValueString = ""
                                ' Null and all-blank values are left out of the list. For example,
                                ' stored values "East", NULL and "  " give a combo containing only
                                ' "East".
                                If RowValueString.Trim <> "" Then rd.Items.Add(RowValueString)
                            Next

                            ' Combo_MouseWheel stops the wheel from cycling through the combo
                            ' items while the user scrolls the grid.
                            AddHandler rd.MouseWheel, AddressOf Combo_MouseWheel
                            ' Any exception raised while building the combo is swallowed, and the
                            ' column falls back to having no custom editor.
                            gc.ColumnEdit = rd
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'don't throw the exception simply let it pass.
            gc.ColumnEdit = Nothing
        Finally
            dt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Marking the DevExpress mouse event as handled suppresses the combo box's default wheel
    ''' behaviour. The cast relies on the editor passing DXMouseEventArgs.
    ''' </summary>
    Private Sub Combo_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        DirectCast(e, DevExpress.Utils.DXMouseEventArgs).Handled = True
    End Sub

    ''' <summary>
    ''' Releases the raw connection first and then the DBInstance wrapper; each field is set to
    ''' Nothing so a second call does nothing. A failure in Dispose is ignored, but a failure in
    ''' Close is not caught here.
    ''' </summary>
    Public Sub Cleanup()
        If Not ForecastDB Is Nothing Then
            ForecastDB.Close()
            Try
                ForecastDB.Dispose()
            Catch ex As Exception

            End Try
            ForecastDB = Nothing
        End If

        If Not ForecastDBI Is Nothing Then
            ForecastDBI.Close()
            ForecastDBI = Nothing
        End If

    End Sub

    Public Sub Connect()
        ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(Me.m_ConnObject.BuildConnectString, Me.m_ConnObject.ConnectionType)
        ForecastDB = ForecastDBI.Connect
        ' Any other state leaves m_IsConnected False, so the load handler skips grid setup.
        If ForecastDB.State = ConnectionState.Connecting Or ForecastDB.State = ConnectionState.Open Then
            m_IsConnected = True
        End If
    End Sub

    ''' <summary>
    ''' Saving is attempted only when ValidateItems reports zero errors; otherwise the STATUS column
    ''' already shows which rows failed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim errstring As String = ""

        'validate the items
        If ValidateItems() > 0 Then
            bsMessageBox("Errors found during the validation. Please clean up the errors and try again.", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OKDefault, "Validation")
            Exit Sub
        Else
            ' An empty error string after a failed save means AddItems has already shown its own
            ' message box, so nothing more is displayed here.
            If Me.AddItems(errstring) = False Then
                If errstring Is Nothing Then errstring = ""
                If errstring.Trim = "" Then
                    'do nothing the form just closes.
                Else
                    bsMessageBox(errstring, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OKDefault, "Error")
                End If
            Else
                ' Status is set before Close so the caller sees True once the form has gone.
                Me.m_Status = True
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancel saves nothing and reports False through Status.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns how many rows failed. A row can count more than once if its lookup query returns an
    ''' error and its count is also above zero. Every row not marked Deleted first has its STATUS
    ''' reset to "OK". It is then checked for empty group fields and, if all are filled, for an
    ''' existing record with the same values.
    ''' </summary>
    Private Function ValidateItems() As Integer
        Dim execDt As DataTable
        Dim errorcnt As Integer = 0
        Dim drw As DataRow
        Dim dc As DataColumn
        Dim ss As String
        Dim errString As String = ""
        Dim schemaColumn As FileStructure
        Dim UniqueForecast As Boolean = True
        Dim ColumnName As String = ""
        Dim UniqueRowCount As Integer = 0
        Dim tstring As String = ""
        Dim Delimeter As String = ""
        Dim showerror As Boolean = True
        Dim WC As Integer
        Dim whereClause As New System.Text.StringBuilder

        Try
            'validate
            'a) that the required fields are not empty
            '   a1) if the required fields are not empty and the required fields and the forecast group field are not empty
            '       check the database to ensure that a forecast with these group by field values and the required fields values
            '       is not already entered into the database
            'b) all fields satisfy the field type requirements (done when the value is entered by the grid control)

            'NOTE: The grid control validates the correct datatypes of the fields when they are entered,
            '      that is why the a1 check is done
            'b) go through each row of the datatable

            For Each drw In Me.m_DataTable.Rows

                'clear the field object in the filestructure collection for each row
                If drw.RowState <> DataRowState.Deleted Then

                    'clear the previous validation status
                    drw.Item("STATUS") = "OK"

                    'clear the filestruture values
                    For Each schemaColumn In Me.m_Schema
                        ' Values from the previous row must be cleared, or a null cell in this row
                        ' would keep the earlier row's value.
                        schemaColumn.Value = Nothing
                    Next

                    'move the values to the schema collection
                    For Each dc In Me.m_DataTable.Columns
                        ' The five bookkeeping columns are excluded, so only group-field values
                        ' are copied. DBNull cells leave the schema Value as Nothing.
                        If dc.ColumnName.ToUpper <> "RECORD_ID" And dc.ColumnName.ToUpper <> "STATUS" And dc.ColumnName.ToUpper <> "DATA_TYPE" And dc.ColumnName.ToUpper <> "USERNAME" And dc.ColumnName.ToUpper <> "DATE_MODIFIED" Then
                            schemaColumn = Me.m_Schema.GetBySimpleColumnName(dc.ColumnName)
                            If schemaColumn IsNot Nothing Then
                                If Not IsDBNull(drw.Item(dc.ColumnName)) Then
                                    schemaColumn.Value = drw.Item(dc.ColumnName)
                                End If
                            End If
                        End If
                    Next

                    'check that the required fields are not empty
                    WC = 0
                    ' WC counts group fields whose value is Nothing or only whitespace. One such
                    ' field is enough to flag the row as "Missing values...".
                    For Each dc In Me.m_DataTable.Columns
                        If dc.ColumnName.ToUpper <> "RECORD_ID" And dc.ColumnName.ToUpper <> "STATUS" And dc.ColumnName.ToUpper <> "DATA_TYPE" And dc.ColumnName.ToUpper <> "USERNAME" And dc.ColumnName.ToUpper <> "DATE_MODIFIED" Then
                            schemaColumn = Me.m_Schema.GetBySimpleColumnName(dc.ColumnName)
                            If schemaColumn IsNot Nothing Then
                                If schemaColumn.Value Is Nothing Then
                                    WC += 1
                                Else
                                    If schemaColumn.Value.ToString.Trim = "" Then
                                        WC += 1
                                    End If
                                End If
                            End If
                        End If
                    Next

                    If WC > 0 Then
                        'there are missing values
                        errorcnt += 1
                        drw.Item("STATUS") = "Missing values..."
                    End If

                    'now see if these values are unique
                    If WC = 0 Then
                        'All values have some value
                        ''check if the forecast with these values and a required field values is already existing
                        ss = "SELECT COUNT(*) As COUNTER FROM " + Me.m_Definition.Id + "_FORECAST" + " WHERE "
                        ' Each group field becomes one parenthesised equality, with the first
                        ' joined directly after WHERE and the rest after " AND ". With fields
                        ' REGION and PRODUCT, for example, the result is roughly SELECT COUNT(*)
                        ' ... WHERE (REGION = value) AND (PRODUCT = value). Names and values are
                        ' formatted by WrapColumnNameForSQL and PrepForSQL.
                        UniqueForecast = True
                        ColumnName = ""
                        For Each dc In Me.m_DataTable.Columns
                            If dc.ColumnName.ToUpper <> "RECORD_ID" And dc.ColumnName.ToUpper <> "STATUS" And dc.ColumnName.ToUpper <> "DATA_TYPE" And dc.ColumnName.ToUpper <> "USERNAME" And dc.ColumnName.ToUpper <> "DATE_MODIFIED" Then
                                If UniqueForecast Then
                                    UniqueForecast = False
                                    ColumnName = ""
                                Else
                                    ColumnName = " AND "
                                End If
                                schemaColumn = Me.m_Schema.GetBySimpleColumnName(dc.ColumnName)
                                If schemaColumn IsNot Nothing Then
                                    ss += ColumnName + "(" + schemaColumn.WrapColumnNameForSQL(schemaColumn.SimpleColumnName, Me.m_ConnObject.ConnectionType) + " = " + schemaColumn.PrepForSQL(schemaColumn.Value, Me.m_ConnObject.ConnectionType, Me.m_ConnObject.DefaultDateFormat) + ")"
                                End If
                            End If
                        Next

                        'now execute the table
                        execDt = Me.ForecastDBI.RunQuery(ss, 30, errString)
                        If errString Is Nothing Then errString = ""
                        ' A failing query marks the row with the database error text. execDt is
                        ' then expected to be empty, and UniqueRowCount stays 0.
                        If errString.Trim <> "" Then
                            errorcnt += 1
                            drw.Item("STATUS") = errString
                        End If

                        ' A missing table, no rows or a DBNull count all leave the count at 0, so
                        ' the row is treated as new.
                        UniqueRowCount = 0
                        If execDt IsNot Nothing Then
                            If execDt.Rows.Count > 0 Then
                                If Not IsDBNull(execDt.Rows(0).Item(0)) Then
                                    UniqueRowCount = CType(execDt.Rows(0).Item(0), Integer)
                                End If
                            End If
                        End If

                        'now if the unique row count is greather than zero then we have found an existing match.
                        If UniqueRowCount > 0 Then
                            ' Any positive count means at least one row with exactly these group
                            ' values already exists.
                            errorcnt += 1
                            drw.Item("STATUS") = "Record already exists"
                        End If
                    End If
                End If
            Next

            'refresh the grid. Note: this is so that the column width can be readjusted
            GridView1.RefreshData()
            ' RefreshData redraws the STATUS messages just written, and DoEvents lets the grid
            ' repaint before OK's message box appears.
            Application.DoEvents()

            Return errorcnt

        Catch ex As Exception
            showerror = False
            bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OKDefault, "Error")
            ' Adding 1 guarantees that btnOK_Click sees a nonzero error count and does not save
            ' after an unexpected exception.
            Return errorcnt + 1
        End Try
    End Function

    ''' <summary>
    ''' Builds one INSERT for every combination of a grid row and an existing date grouping, then
    ''' runs them all in a single transaction. Returns True only when that call reports no error;
    ''' any error text is passed back through Errors.
    ''' </summary>
    Private Function AddItems(ByRef Errors As String) As Boolean
        Dim seq As ForecastGeneratorRw = Nothing
        Dim txtArr As ArrayList
        Dim uniqueDateNum As Date
        Dim col As DataColumn
        Dim drw As DataRow
        Dim ss As String
        Dim schemaColumn As FileStructure
        Dim cur As Integer
        Dim TotalNumberOfFieldsToAdd As Integer
        Dim NL As String
        Dim pct As Integer
        Dim Status As Boolean
        Dim delimeter As String = ""
        Dim transString As New System.Text.StringBuilder
        Dim ErrString As String = ""
        Dim isFresh As Boolean
        Dim Retval As Integer

        Status = True
        NL = vbCrLf

        pct = 0

        Try
            ' Access connections separate the statements with a space instead of a line break.
            If Me.m_ConnObject.ConnectionType = ConnectionTypes.Access Then
                NL = " "
            End If

            seq = New ForecastGeneratorRw(Me.m_Definition, Me.m_ConnObject, Me.m_Definition.UserName)

            ' GetUniqueDateGroupsFromForecast supplies the date groupings that every new item is
            ' copied into. Its elements are read as Date in the loop below.
            txtArr = seq.GetUniqueDateGroupsFromForecast()
            ' This product is the progress-bar denominator. For example, 3 rows and 4 date groups
            ' give 12 statements. An empty date list skips both loops, so nothing is ever divided
            ' by zero.
            TotalNumberOfFieldsToAdd = Me.m_DataTable.Rows.Count * txtArr.Count
            cur = 0

            'go through the unique array
            For Each uniqueDateNum In txtArr
                ' Date groupings form the outer loop, so all rows for the first date are written
                ' before any for the second.
                For Each drw In Me.m_DataTable.Rows
                    If drw.RowState <> DataRowState.Deleted Then
                        'clear the field object in the filestructure collection for each row
                        For Each schemaColumn In Me.m_Schema
                            ' As in ValidateItems, every schema Value is cleared so that nothing
                            ' carries over from the previous row.
                            schemaColumn.Value = Nothing
                        Next

                        For Each col In Me.m_DataTable.Columns
                            If col.ColumnName.ToUpper <> "STATUS" Then
                                schemaColumn = Me.m_Schema.GetBySimpleColumnName(col.ColumnName)
                                If schemaColumn IsNot Nothing Then
                                    ' Bookkeeping values are generated rather than read from the
                                    ' grid: a new sequence value for RECORD_ID, the generator's
                                    ' ForecastName, the definition's user name and the current
                                    ' time. Each is set only if the schema contains a column of
                                    ' that name.
                                    If col.ColumnName.ToUpper = "RECORD_ID" Then
                                        schemaColumn.Value = seq.Sequence.NextVal(1)
                                    ElseIf col.ColumnName.ToUpper = "DATA_TYPE" Then
                                        schemaColumn.Value = seq.ForecastName
                                    ElseIf col.ColumnName.ToUpper = "USERNAME" Then
                                        schemaColumn.Value = m_Definition.UserName
                                    ElseIf col.ColumnName.ToUpper = "DATE_MODIFIED" Then
                                        schemaColumn.Value = Now
                                    Else
                                        If Not IsDBNull(drw.Item(col.ColumnName)) Then
                                            schemaColumn.Value = drw.Item(col.ColumnName)
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        ' The column list covers every DataTable column except STATUS, followed by
                        ' the two grouping columns. The value list below walks the same columns in
                        ' the same order, so the positions match.
                        ss = "INSERT INTO " + Me.m_Definition.Id + "_FORECAST" + "("
                        isFresh = True
                        delimeter = ""
                        schemaColumn = New FileStructure
                        For Each col In Me.m_DataTable.Columns
                            If col.ColumnName.ToUpper <> "STATUS" Then
                                If isFresh Then
                                    isFresh = False
                                    delimeter = ""
                                Else
                                    delimeter = ", "
                                End If
                                ss += delimeter + schemaColumn.WrapColumnNameForSQL(col.ColumnName, Me.m_ConnObject.ConnectionType)
                            End If
                        Next
                        ' After the loop, delimeter holds ", " whenever at least one column was
                        ' written, which puts the grouping columns in their right place.
                        ss += delimeter + "BSDP_JUL_DATE_GROUPING"
                        ss += delimeter + "BSDP_DATE_GROUPING"
                        ss += ") VALUES("
                        isFresh = True
                        delimeter = ""
                        For Each col In Me.m_DataTable.Columns
                            If col.ColumnName.ToUpper <> "STATUS" Then
                                If isFresh Then
                                    isFresh = False
                                    delimeter = ""
                                Else
                                    delimeter = ", "
                                End If
                                schemaColumn = Me.m_Schema.GetBySimpleColumnName(col.ColumnName)
                                If schemaColumn IsNot Nothing Then
                                    ss += delimeter + schemaColumn.PrepForSQL(schemaColumn.Value, Me.m_ConnObject.ConnectionType, Me.m_ConnObject.DefaultDateFormat)
                                End If
                            End If
                        Next

                        'add the group field info
                        schemaColumn = New FileStructure
                        ' A temporary FileStructure with the Datatype set lets PrepForSQL format
                        ' the Julian number of the grouping date as an integer literal.
                        schemaColumn.SimpleColumnName = "BSDP_JUL_DATE_GROUPING"
                        schemaColumn.Datatype = "Integer"
                        schemaColumn.Value = seq.DateTimeToJulian(uniqueDateNum)
                        ss += delimeter + schemaColumn.PrepForSQL(schemaColumn.Value, Me.m_ConnObject.ConnectionType, Me.m_ConnObject.DefaultDateFormat)

                        schemaColumn = New FileStructure
                        schemaColumn.SimpleColumnName = "BSDP_DATE_GROUPING"
                        schemaColumn.Datatype = "DateTime"
                        schemaColumn.Value = uniqueDateNum
                        ss += delimeter + schemaColumn.PrepForSQL(schemaColumn.Value, Me.m_ConnObject.ConnectionType, Me.m_ConnObject.DefaultDateFormat)

                        ' Each statement ends with ";" plus NL before being appended to the shared
                        ' buffer.
                        ss += ");" + NL

                        'write the row
                        transString.Append(ss)
                        ss = ""

                        'increment counter for the progress bar
                        cur += 1

                        'calculate the percentage complete for the progressBar
                        pct = CInt(System.Math.Abs((cur / TotalNumberOfFieldsToAdd) * 100))
                        ' For example, cur = 6 of 12 gives 50. DoEvents lets the progress bar
                        ' repaint during the build loop.
                        pg.Text = "Building..."
                        pg.EditValue = pct
                        Application.DoEvents()
                    End If
                Next

            Next

            'Execute all statements at once
            pg.Text = "Saving Data..."
            ' The bar is fixed at 90 for the single save call, since no progress is reported while
            ' it runs.
            pg.EditValue = 90
            Application.DoEvents()

            ss = ""
            ss = transString.ToString
            transString.Length = 0

            'now run the qry
            Retval = Me.ForecastDBI.RunNonQueryInTransaction(ForecastDB, ss, 240, ErrString)
            ' A Nothing error string is treated as success, and the text is always copied to
            ' Errors for btnOK_Click to display.
            If ErrString Is Nothing Then ErrString = ""
            Errors = ErrString
            If ErrString.Trim <> "" Then Status = False

            Return Status
        Catch ex As Exception
            ' Reaching this point leaves the function without a Return, so it yields the default
            ' False. Errors is set empty so the caller does not show a second message after this
            ' one.
            Status = False
            Errors = ""
            bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OKDefault, "Error")
        Finally
            ' The generator is cleaned up on every path, whether or not the save succeeded.
            If seq IsNot Nothing Then
                seq.CleanUp()
                seq = Nothing
            End If
        End Try
    End Function


    Private Sub grd_ProcessGridKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.ProcessGridKey
        'If this is a delete key
        If e.KeyCode = Keys.Delete Then
            ' Delete only removes rows when no cell editor is open, so pressing Delete while
            ' editing a cell still edits its text. Rows removed here are skipped by the
            ' Deleted-state checks in ValidateItems and AddItems.
            If Me.GridView1.ActiveEditor Is Nothing Then
                If bsMessageBox("Delete the selected rows?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.YesDefault, "Delete?") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    'Delete the selected rows
                    Me.GridView1.DeleteSelectedRows()
                End If
            End If
        End If
    End Sub

End Class
