' Form for building a new value group from a list of source values, or editing a stored one
' fetched from a web service, shown in a DevExpress grid with one key column and up to three
' custom group columns. A constructor fixes the mode. Load starts Timer1, and its first tick runs
' InitDialog, so the form paints before the ping and fetch calls block. InitDialog fills
' m_GroupObj and m_EditorDT, which InitGrid binds and formats; the add and remove column buttons
' then change both the grid columns and the matching Group1–3 slots of m_GroupObj. OK and Cancel
' only set Status and close, so the caller reads Status after the form closes.
Imports NorteVo.Parsers

Public Class GroupsEditor

#Region "Class Members"

    ''' <summary>
    ''' New builds the group from the source list passed in; Edit loads an existing group by id from
    ''' the server.
    ''' </summary>
    Public Enum GroupEditorModes
        [New]
        [Edit]
    End Enum

    ''' <summary>
    ''' Web service proxy created in InitDialog and pointed at m_WebServiceURL with the global
    ''' timeout.
    ''' </summary>
    Private ws As LanreVex.LanreVexWebServices
    ''' <summary>
    ''' Filled from the ping reply in InitDialog; stays empty if the ping reports an error.
    ''' </summary>
    Private m_AppSeparator As String = ""
    Private m_WebServiceURL As String
    Private m_OwnerId As Integer
    Private m_Mode As GroupEditorModes
    ''' <summary>
    ''' Set to -1 in New mode, where no stored group exists; only Edit mode sends it to the server.
    ''' </summary>
    Private m_GroupId As Integer
    ''' <summary>
    ''' Raw values for the key column, used only in New mode, where each entry becomes one
    ''' BlueSkyGroupValue.
    ''' </summary>
    Private m_SourceList As ArrayList
    Private m_GroupDS As DataSet
    ''' <summary>
    ''' Group definition the grid mirrors: the key field plus the name, type and visibility of the
    ''' three custom group slots that the column buttons change.
    ''' </summary>
    Private m_GroupObj As BlueSkyGroup
    ''' <summary>
    ''' Table bound to the grid. btnAddColumn replaces it with a retyped copy, so code must read
    ''' this field rather than keep an earlier reference to the table.
    ''' </summary>
    Private m_EditorDT As DataTable
    Private m_NewKeyFieldName As String
    Private m_NewKeyFieldType As BlueSkyGroup.GroupFieldTypes
    ''' <summary>
    ''' False until OK is clicked; closing the form any other way leaves it False.
    ''' </summary>
    Private m_Status As Boolean

#End Region

    ''' <summary>
    ''' New-mode constructor: the key field's name and type come from the caller, since there is no
    ''' stored group to read them from. No server work happens here; it waits for the timer tick.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal OwnerId As Integer, _
            ByVal SourceList As ArrayList, ByVal KeyFieldName As String, ByVal KeyFieldType As BlueSkyGroup.GroupFieldTypes)
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_SourceList = SourceList
        m_OwnerId = OwnerId
        m_GroupId = -1
        m_Mode = GroupEditorModes.New
        m_NewKeyFieldName = KeyFieldName
        m_NewKeyFieldType = KeyFieldType
        m_Status = False
    End Sub

    ''' <summary>
    ''' Edit-mode constructor: the key field name and type are not set here, because InitDialog
    ''' reads them from the fetched group.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal OwnerId As Integer, ByVal SourceList As ArrayList, ByVal GroupId As Integer)
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_SourceList = SourceList
        m_OwnerId = OwnerId
        m_GroupId = GroupId
        m_Mode = GroupEditorModes.Edit
        m_Status = False
    End Sub

    Private Sub GroupsEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defers InitDialog to the first Timer1 tick so the form is shown before the blocking web
        ' service calls.
        Timer1.Enabled = True
    End Sub

    Private Sub GroupsEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Result of the dialog for the caller: True only when the form was closed with OK.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property


    ''' <summary>
    ''' Loads or builds the group and prepares the grid; it runs once, from Timer1_Tick. A failed
    ''' ping, a server error table or an empty dataset shows a message and returns without calling
    ''' InitGrid, which leaves the grid unbound and m_GroupObj possibly Nothing.
    ''' </summary>
    Private Sub InitDialog()
        Dim KeyDate As Date
        Dim KeyDecimal As Decimal
        Dim KeyInteger As Integer
        Dim ERR_STR As String
        Dim resultsStr As String = ""

        ERR_STR = ""

        Try
            ws = New LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            ' Busy shows the wait label and pumps messages so it paints before Ping blocks the UI
            ' thread.
            Busy(True)
            resultsStr = ws.Ping(NorteVo.Globals.GenCert("Ping"))
            Busy(False)

            Dim objPing As New NorteVo.Parsers.Ping(resultsStr)

            ' Only ERR_RETURN stops the load; any other return type counts as a reachable server,
            ' and its AppSeparator is kept.
            If objPing.ReturnType = ReturnTypes.ERR_RETURN Then
                NorteVo.Globals.bsMessageBox( _
                    "Server is currently not available", NorteVo.bsMsgBox.Buttons.[OK], _
                    NorteVo.bsMsgBox.MsgBoxStyle.Information, "Ping Test")
                Exit Sub
            Else
                m_AppSeparator = objPing.AppSeparator
            End If

            ' New mode: each source value is turned into the string key form that
            ' BlueSkyGroupValue stores, with the conversion chosen by the key field type.
            If m_Mode = GroupEditorModes.New Then
                m_GroupObj = New BlueSkyGroup
                m_GroupObj.KeyFieldName = m_NewKeyFieldName
                m_GroupObj.KeyFieldType = m_NewKeyFieldType

                Dim CurValue As Object
                Dim groupFieldValue As BlueSkyGroupValue
                ' Adds one group value per list entry, in list order. Duplicates are added as they
                ' come, and a Nothing entry becomes an empty key. CDate, CDec or CInt throws on a
                ' value that does not convert; the outer Catch then reports it and the load stops
                ' there.
                For Each CurValue In m_SourceList
                    groupFieldValue = New BlueSkyGroupValue
                    If Not CurValue Is Nothing Then
                        Select Case m_GroupObj.KeyFieldType
                            Case BlueSkyGroup.GroupFieldTypes.Date
                                KeyDate = CDate(CurValue)
                                ' hh is the 12-hour clock and tt the AM/PM designator, written
                                ' culture-independent as SetValueByType parses it. A time of
                                ' 14:05:09 ends in "020509PM".
                                groupFieldValue.KeyValue = KeyDate.ToString("yyyyMMddhhmmsstt", New System.Globalization.DateTimeFormatInfo)
                            Case BlueSkyGroup.GroupFieldTypes.Decimal
                                KeyDecimal = CDec(CurValue)
                                groupFieldValue.KeyValue = KeyDecimal.ToString
                            Case BlueSkyGroup.GroupFieldTypes.Integer
                                KeyInteger = CInt(CurValue)
                                ' Integer keys use plain ToString without grouping, e.g. 42
                                ' becomes "42".
                                groupFieldValue.KeyValue = KeyInteger.ToString
                            Case BlueSkyGroup.GroupFieldTypes.String
                                Dim KeyString As String = CStr(CurValue)
                                groupFieldValue.KeyValue = KeyString
                            ' Any other key field type falls back to the value's own ToString.
                            Case Else
                                groupFieldValue.KeyValue = CurValue.ToString
                        End Select
                    Else
                        groupFieldValue.KeyValue = ""
                    End If
                    m_GroupObj.Values.Add(groupFieldValue)
                Next
                ' GetDataSet and BuildValueEditorDataTable both read the values added above, so
                ' they must run after the loop.
                m_GroupDS = m_GroupObj.GetDataSet
                m_EditorDT = m_GroupObj.BuildValueEditorDataTable
                ' A table with no rows still gets one blank row so the grid has a row to edit;
                ' this happens, for example, when the source list is empty.
                If m_EditorDT.Rows.Count = 0 Then
                    m_EditorDT.Rows.Add(m_EditorDT.NewRow)
                End If
                ' The fields are reset explicitly in New mode; Edit mode fills them from the
                ' fetched group below.
                txtGroupName.Text = ""
                txtGroupDesc.Text = ""
                cboCategories.Text = ""
                chkIsPublic.Checked = False

                InitGrid()

            End If

            ' Edit mode: the server reply signals failure by the name of its first table, not by
            ' an exception.
            If m_Mode = GroupEditorModes.Edit Then
                Busy(True)
                m_GroupDS = ws.GetBlueSkyGroup(m_GroupId, NorteVo.Globals.GenCert("GetBlueSkyGroup"))
                Busy(False)
                If Not m_GroupDS Is Nothing Then
                    If m_GroupDS.Tables.Count > 0 Then
                        'check for errors
                        If m_GroupDS.Tables(0).TableName = "ERRORS" Then
                            If m_GroupDS.Tables(0).Rows.Count > 0 Then
                                ERR_STR = ""
                                If Not IsDBNull(m_GroupDS.Tables(0).Rows(0).Item(0)) Then
                                    ERR_STR = CStr(m_GroupDS.Tables(0).Rows(0).Item(0))
                                    If Not ERR_STR Is Nothing Then
                                        If Not ERR_STR.Trim = "" Then
                                            Me.Cursor = Cursors.Default
                                            NorteVo.Globals.bsMessageBox(ERR_STR, NorteVo.bsMsgBox.Buttons.[OK], _
                                            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                            ' Exit Sub still runs the Finally block, so
                                            ' Busy(False) hides the wait label.
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf m_GroupDS.Tables(0).TableName = "EMPTYDATASET" Then
                            Me.Cursor = Cursors.Default
                            ERR_STR = "Error - Empty Dataset returned for Group Id: " & m_GroupId.ToString
                            NorteVo.Globals.bsMessageBox(ERR_STR, NorteVo.bsMsgBox.Buttons.[OK], _
                            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Else 'no errors - build the edit table
                            ' Any other first table is taken as a valid group. BuildFromDataSet
                            ' fills the key and group slot definitions that InitGrid reads.
                            m_GroupObj = New BlueSkyGroup
                            m_GroupObj.BuildFromDataSet(m_GroupDS)
                            m_EditorDT = m_GroupObj.BuildValueEditorDataTable
                            If m_EditorDT.Rows.Count = 0 Then
                                m_EditorDT.Rows.Add(m_EditorDT.NewRow)
                            End If

                            txtGroupName.Text = m_GroupObj.Name
                            txtGroupDesc.Text = m_GroupObj.Description
                            cboCategories.Text = m_GroupObj.Category
                            chkIsPublic.Checked = m_GroupObj.IsPublic

                            InitGrid()

                        End If
                    End If

                End If
            End If

        Catch exp As System.Exception
            Busy(False)
            NorteVo.Globals.bsMessageBox(exp.Message, NorteVo.bsMsgBox.Buttons.[OK], _
            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Runs on every exit, including the early Exit Sub returns and the Catch path, so the
            ' wait label is hidden after the load.
            Busy(False)
        End Try

    End Sub

    ''' <summary>
    ''' Binds m_EditorDT to the grid and sets each column's caption, number or date format,
    ''' visibility and position from m_GroupObj. Both m_GroupObj and m_EditorDT must already be set,
    ''' so InitGrid is only called after InitDialog has built them.
    ''' </summary>
    Private Sub InitGrid()

        Dim C As DevExpress.XtraGrid.Columns.GridColumn
        Dim filter As String = ""

        ' A new-item row at the bottom plus AutoFocusNewRow lets the user add values past the last
        ' row; EnterMoveNextColumn makes Enter step across columns.
        GridView1.OptionsNavigation.AutoFocusNewRow = True
        GridView1.OptionsNavigation.EnterMoveNextColumn = True
        GridView1.OptionsView.EnableAppearanceOddRow = True
        GridView1.OptionsCustomization.AllowGroup = True
        GridView1.OptionsView.ShowGroupPanel = True
        GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        ' Auto width is off and horizontal scrolling is always shown, so the pinned key column and
        ' up to three group columns keep their best-fit widths.
        GridView1.OptionsView.ColumnAutoWidth = False
        GridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom

        grd.DataSource = m_EditorDT
        ' Grid columns are regenerated from the bound table, so the field names below must match
        ' the table's column names; a missing column is simply skipped.
        GridView1.PopulateColumns()
        C = GridView1.Columns("GROUP_ID")
        If Not C Is Nothing Then
            C.Visible = False
        End If
        C = GridView1.Columns.Item("KEY_VALUE")
        If Not C Is Nothing Then
            C.Caption = m_GroupObj.KeyFieldName
            Select Case m_GroupObj.KeyFieldType
                Case BlueSkyGroup.GroupFieldTypes.String
                    'nothing special for string columns
                Case BlueSkyGroup.GroupFieldTypes.Integer
                    ' The integer pattern groups thousands with no decimals, e.g. 1234567 displays
                    ' as 1,234,567.
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Decimal
                    ' The decimal pattern keeps two places, e.g. 1234.5 displays as 1,234.50.
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0.00"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Date
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.DateTime
                        .FormatString = "MM/dd/yyyy"
                    End With
            End Select
            ' The key column is pinned left at index 0 so it stays in view while the group columns
            ' scroll horizontally.
            C.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
            C.AppearanceCell.BackColor = Color.LightBlue
            C.AppearanceCell.BackColor2 = Color.White
            C.AppearanceCell.GradientMode = Drawing2D.LinearGradientMode.Vertical
            C.AppearanceCell.Options.UseBackColor = True
            C.AppearanceCell.Options.UseForeColor = True
            C.AppearanceCell.Options.UseTextOptions = True
            C.Visible = True
            C.VisibleIndex = 0
        End If
        ' Group columns repeat the key column's formatting. Their visibility comes from the slot's
        ' flag, and each visible one takes its slot number, 1 to 3, as its index.
        C = GridView1.Columns.Item("GROUP1_VALUE")
        If Not C Is Nothing Then
            C.Caption = m_GroupObj.Group1Name
            Select Case m_GroupObj.Group1Type
                Case BlueSkyGroup.GroupFieldTypes.String
                    'nothing special for string columns
                Case BlueSkyGroup.GroupFieldTypes.Integer
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Decimal
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0.00"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Date
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.DateTime
                        .FormatString = "MM/dd/yyyy"
                    End With
            End Select
            C.Visible = m_GroupObj.Group1Visible
            If C.Visible Then
                C.VisibleIndex = 1
            End If
        End If
        C = GridView1.Columns.Item("GROUP2_VALUE")
        If Not C Is Nothing Then
            C.Caption = m_GroupObj.Group2Name
            Select Case m_GroupObj.Group2Type
                Case BlueSkyGroup.GroupFieldTypes.String
                    'nothing special for string columns
                Case BlueSkyGroup.GroupFieldTypes.Integer
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Decimal
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0.00"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Date
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.DateTime
                        .FormatString = "MM/dd/yyyy"
                    End With
            End Select
            C.Visible = m_GroupObj.Group2Visible
            If C.Visible Then
                C.VisibleIndex = 2
            End If
        End If
        C = GridView1.Columns.Item("GROUP3_VALUE")
        If Not C Is Nothing Then
            C.Caption = m_GroupObj.Group3Name
            Select Case m_GroupObj.Group3Type
                Case BlueSkyGroup.GroupFieldTypes.String
                    'nothing special for string columns
                Case BlueSkyGroup.GroupFieldTypes.Integer
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Decimal
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.Numeric
                        .FormatString = "###,###,###,##0.00"
                    End With
                Case BlueSkyGroup.GroupFieldTypes.Date
                    With C.DisplayFormat
                        .FormatType = DevExpress.Utils.FormatType.DateTime
                        .FormatString = "MM/dd/yyyy"
                    End With
            End Select
            C.Visible = m_GroupObj.Group3Visible
            If C.Visible Then
                C.VisibleIndex = 3
            End If
        End If

        ' Best fit runs last, after captions and formats are set, so widths match the displayed
        ' text.
        GridView1.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Only sets Status; the edited group and table stay in this form's fields.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the lowest hidden group slot with a column whose name and type the user picks. A
    ''' DataTable column's type cannot be changed while the table holds data. So the method clears
    ''' the target column, clones the empty schema, retypes the clone, copies the rows across and
    ''' rebinds the grid, then records the slot in m_GroupObj.
    ''' </summary>
    Private Sub btnAddColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddColumn.Click
        Dim grdColumn As DevExpress.XtraGrid.Columns.GridColumn
        Dim columnNames As New ArrayList
        Dim newColumnName As String = ""
        Dim newColumnDataType As BlueSkyGroup.GroupFieldTypes = BlueSkyGroup.GroupFieldTypes.String
        Dim newCustomGroupColumnName As String = ""
        Dim newCustomGroupColumnNumber As Integer = 0
        Dim NewEditorDT As DataTable = Nothing

        Try

            'get list of current column names

            'group 1
            If m_GroupObj.Group1Visible Then
                If Not m_GroupObj.Group1Name Is Nothing Then
                    If Not m_GroupObj.Group1Name.Trim = "" Then
                        columnNames.Add(m_GroupObj.Group1Name)
                    End If
                End If
            End If

            'group 2
            If m_GroupObj.Group2Visible Then
                If Not m_GroupObj.Group2Name Is Nothing Then
                    If Not m_GroupObj.Group2Name.Trim = "" Then
                        columnNames.Add(m_GroupObj.Group2Name)
                    End If
                End If
            End If

            'group 3
            If m_GroupObj.Group3Visible Then
                If Not m_GroupObj.Group3Name Is Nothing Then
                    If Not m_GroupObj.Group3Name.Trim = "" Then
                        columnNames.Add(m_GroupObj.Group3Name)
                    End If
                End If
            End If

            'get the column with the lowest order num,  group1, group2, group3
            If Not m_GroupObj.Group1Visible Then
                newCustomGroupColumnName = "GROUP1_VALUE"
                newCustomGroupColumnNumber = 1
            ElseIf Not m_GroupObj.Group2Visible Then
                newCustomGroupColumnName = "GROUP2_VALUE"
                newCustomGroupColumnNumber = 2
            ElseIf Not m_GroupObj.Group3Visible Then
                newCustomGroupColumnName = "GROUP3_VALUE"
                newCustomGroupColumnNumber = 3
            Else
                'reached max of 3 columns, cannot add any more
                NorteVo.Globals.bsMessageBox( _
                    "You can only have a maximum of 3 custom group columns", NorteVo.bsMsgBox.Buttons.[OK], _
                    NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                Exit Sub
            End If


            'call add columns dialog
            Using dlg As New GroupsAddColumnDialog
            ' The Using block disposes the dialog after its values are read.
            dlg.ExistingColumns = columnNames
            dlg.ShowDialog()

            ' A cancelled dialog changes nothing, in either the grid or the group.
            If dlg.Status Then
                newColumnName = dlg.ColumnName
                newColumnDataType = dlg.DataType

                'get reference to the next available group column in the grid
                grdColumn = GridView1.Columns(newCustomGroupColumnName)
                ' If the grid has no column for the slot, the dialog result is dropped. The table
                ' ordinal used below is the slot number plus one, e.g. slot 2 is cleared and
                ' retyped at index 3, so GROUPn_VALUE must sit at ordinal n+1.
                If Not grdColumn Is Nothing Then


                    'clear out the column just in case a previous column 
                    'with data was removed and this new column is reusing 
                    'the grid column and the existing data table could still have data
                    'in the column that needs to be cleared out.
                    ClearDataTableColumn(newCustomGroupColumnNumber + 1)

                    'clone an empty new data table
                    'this new data table will prevent exceptions when changing the datatype
                    'of a column in an existing table that might already have data
                    'a newly cloned datable will always be empty so there is no
                    'chance of an exception being thrown
                    NewEditorDT = m_EditorDT.Clone


                    '**************************
                    'Configure column to proper
                    'caption, data type, and formatting
                    '**************************
                    'set new column caption
                    grdColumn.Caption = newColumnName

                    'set column datatype and formatting
                    Select Case newColumnDataType
                        ' Each type sets both the clone's column DataType and the grid display
                        ' format, matching what InitGrid applies to that type on load.
                        Case BlueSkyGroup.GroupFieldTypes.String
                            'set new column type
                            NewEditorDT.Columns(newCustomGroupColumnNumber + 1).DataType = GetType(String)
                            'set the visual formatting
                            grdColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                            grdColumn.DisplayFormat.FormatString = ""

                        Case BlueSkyGroup.GroupFieldTypes.Integer
                            'set new column type
                            NewEditorDT.Columns(newCustomGroupColumnNumber + 1).DataType = GetType(Int32)
                            'set the visual formatting
                            grdColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            grdColumn.DisplayFormat.FormatString = "###,###,###,##0"

                        Case BlueSkyGroup.GroupFieldTypes.Decimal
                            'set new column type
                            NewEditorDT.Columns(newCustomGroupColumnNumber + 1).DataType = GetType(Decimal)
                            'set the visual formatting
                            grdColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            grdColumn.DisplayFormat.FormatString = "###,###,###,##0.00"

                        Case BlueSkyGroup.GroupFieldTypes.Date
                            'set new column type
                            NewEditorDT.Columns(newCustomGroupColumnNumber + 1).DataType = GetType(Date)
                            'set the visual formatting
                            grdColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            grdColumn.DisplayFormat.FormatString = "MM/dd/yyyy"
                    End Select

                    'make the grid column visible    
                    grdColumn.Visible = True
                    'set the column position
                    grdColumn.VisibleIndex = newCustomGroupColumnNumber

                    'there is no way to change the column type if the grid column is already
                    'bound to the datasource, so we have to manually copy all data from
                    'the old table to the new table
                    CloneDataTableData(m_EditorDT, NewEditorDT)

                    'now that existing data has been copied into the new table
                    'assign the new table to the m_EditorDT variable
                    m_EditorDT = NewEditorDT

                    'assign the new temp data table to the grid
                    grd.DataSource = m_EditorDT

                    'update the GroupObj
                    Select Case newCustomGroupColumnNumber
                        ' The slot is recorded in m_GroupObj only after the table has been swapped
                        ' and rebound.
                        Case 1
                            m_GroupObj.Group1Name = newColumnName
                            m_GroupObj.Group1Type = newColumnDataType
                            m_GroupObj.Group1Visible = True
                        Case 2
                            m_GroupObj.Group2Name = newColumnName
                            m_GroupObj.Group2Type = newColumnDataType
                            m_GroupObj.Group2Visible = True
                        Case 3
                            m_GroupObj.Group3Name = newColumnName
                            m_GroupObj.Group3Type = newColumnDataType
                            m_GroupObj.Group3Visible = True
                    End Select

                End If

            End If
            End Using

        Catch exp As System.Exception
            ' Errors are shown and swallowed, so the editor stays open.
            NorteVo.Globals.bsMessageBox(exp.Message, NorteVo.bsMsgBox.Buttons.[OK], _
            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Hides the focused group column and resets its slot in m_GroupObj to a blank String slot.
    ''' Only GROUP3_VALUE can be removed, or GROUP2_VALUE while slot 3 is hidden; slot 1 and the key
    ''' column are never removed here. Values in the hidden table column stay until btnAddColumn
    ''' clears them on reuse.
    ''' </summary>
    Private Sub btnRemoveColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveColumn.Click
        Dim column As DevExpress.XtraGrid.Columns.GridColumn
        column = GridView1.FocusedColumn
        If column Is Nothing OrElse m_GroupObj Is Nothing Then
            Exit Sub
        End If

        'Goal - To hide columns that are not being used in the current BlueSky query it has been placed in.

        If column.FieldName = "GROUP3_VALUE" Then
            column.Visible = False
            m_GroupObj.Group3Visible = False
            m_GroupObj.Group3Name = ""
            m_GroupObj.Group3Type = BlueSkyGroup.GroupFieldTypes.String
        End If

        If column.FieldName = "GROUP2_VALUE" Then
            ' Slot 2 is kept while slot 3 is still visible.
            If Not m_GroupObj.Group3Visible Then
                column.Visible = False
                m_GroupObj.Group2Visible = False
                m_GroupObj.Group2Name = ""
                m_GroupObj.Group2Type = BlueSkyGroup.GroupFieldTypes.String
            End If
        End If

    End Sub

    ''' <summary>
    ''' Toggles the wait label and pumps pending messages so the change paints before a blocking
    ''' call that follows. Any error just hides the label.
    ''' </summary>
    Private Sub Busy(ByVal IsBusy As Boolean)
        Try
            If IsBusy Then
                Label2.Visible = True
            Else
                Label2.Visible = False
            End If
            Application.DoEvents()
        Catch exp As System.Exception
            Label2.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Sets the column at colIndex to DBNull in every row of m_EditorDT. AcceptChanges runs first;
    ''' it commits pending edits and drops rows marked deleted, so the loop never writes to a
    ''' deleted row. An index beyond the table's columns throws to the caller.
    ''' </summary>
    Public Sub ClearDataTableColumn(ByVal colIndex As Integer)
        Dim C As DataRow
        Dim nullValue As Object = DBNull.Value
        If Not m_EditorDT Is Nothing Then
            m_EditorDT.AcceptChanges()
            If m_EditorDT.Rows.Count > 0 Then
                For Each C In m_EditorDT.Rows
                    C(colIndex) = nullValue
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a copy of every FromDT row to ToDT, matching columns by name, so ToDT must have each
    ''' of FromDT's column names. Values are converted to ToDT's column types on assignment, which
    ''' throws if one does not convert. The copied rows enter ToDT as new rows and do not keep the
    ''' original row states.
    ''' </summary>
    Public Sub CloneDataTableData(ByRef FromDT As DataTable, ByRef ToDT As DataTable)
        Dim originalRow As DataRow = Nothing, originalColumn As DataColumn = Nothing
        Dim CloneRow As DataRow = Nothing
        ' If either table is Nothing, nothing is copied.
        If Not FromDT Is Nothing AndAlso Not ToDT Is Nothing Then
            For Each originalRow In FromDT.Rows
                'for each row in the original, create a new row for the cloneTable
                CloneRow = ToDT.NewRow

                'copy all field values for each column
                For Each originalColumn In FromDT.Columns
                    CloneRow(originalColumn.ColumnName) = originalRow(originalColumn.ColumnName)
                Next

                'add row to clone table
                ToDT.Rows.Add(CloneRow)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs InitDialog once: the timer is disabled first, so later ticks cannot re-enter a slow
    ''' load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Enabled = False
            ' DoEvents lets the form finish painting before the load blocks.
            Application.DoEvents()
            InitDialog()
        Catch exp As System.Exception
            ' InitDialog handles its own errors; this only keeps the timer off if an exception
            ' escapes.
            Timer1.Enabled = False
        End Try
    End Sub
End Class
