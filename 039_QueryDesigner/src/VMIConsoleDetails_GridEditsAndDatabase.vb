' Handles the editing and database side of a two-grid form, where a header grid selects a group of
' detail rows that are then saved, bulk-edited or queued for reprocessing. Choosing a header row
' sets a filter on the detail grid, and the detail edits and drop-down choices are copied to every
' visible detail row and back to the focused header row. Cell-change handling shares the
' m_LockEvents flag so that values written from code do not run the same handler again.
' ValidateNorteNixDatabaseConnection must succeed first, because it sets up dbi, db, tfHeader,
' tfDetail, m_DBType and m_DBDateFormat, which the save and reprocess code use.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data
Imports BrasaZa.XRMHelper
Imports BrasaZa.DatabaseClasses
Imports BrasaZa.Utils
Imports BrasaZa.CustomColumnProperties
Imports BrasaZa
Imports NorteVo.Globals

Partial Public Class VMIConsoleDetails
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Methods "

    ''' <summary>
    ''' Returns True when nothing is saved because tfDetail is missing or not connected, and False
    ''' only when the save reports an error or throws. The Finally block clears the status bar and
    ''' cursor on every path, including the early error dialog.
    ''' </summary>
    Public Overridable Function SaveDetail() As Boolean
        Dim Result As Boolean = True
        Dim ResultValue As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor

            UpdateStatus("Saving...", 10)
            If (Not tfDetail Is Nothing AndAlso tfDetail.IsConnected) Then
                ' Commits any cell still open in an editor so its value is in m_DetailDT before
                ' the save reads it.
                gvDetail.CloseEditor()
                Application.DoEvents()
                ResultValue = tfDetail.Save(m_DetailDT, m_DBDateFormat, Nothing, Nothing)
                ' A Nothing result counts as success; only text starting with ERROR is treated as
                ' failure.
                If (ResultValue Is Nothing) Then ResultValue = "OK"
                If (ResultValue.StartsWith("ERROR")) Then
                    Dim tvr As New BrasaZa.TextViewer
                    tvr.SetText(ResultValue)
                    tvr.ShowDialog()
                    Result = False
                Else
                    ' Marks the saved rows unchanged so a later save does not send them again.
                    m_DetailDT.AcceptChanges()
                    gvDetail.RefreshData()
                End If
            End If
        Catch ex As Exception
            Result = False
            UpdateStatus("", 0)
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , , "Error")
        Finally
            UpdateStatus("", 0)
            Me.Cursor = Cursors.Default
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Queues the current customer for reprocessing by inserting a Queued row into
    ''' VMI_QUEUE_PROCESS. It refuses when an earlier process date still has unsent summary data, or
    ''' when the same customer and date is already queued.
    ''' </summary>
    Private Sub btnReprocess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReprocess.Click
        Dim Msg As String = ""
        Dim ErrMsg As String = ""
        Dim dtTest As DataTable = Nothing
        Dim row As DataRow = Nothing
        Dim sr As String = Chr(13) & Chr(10)
        Dim HasReason As Boolean = False
        Dim Ordinal As Integer = 1
        Dim ProcessDate As String = ""
        Try
            ' Offers to save pending edits first; answering No still goes on to the reprocess
            ' request.
            If (IsDataDirty()) Then
                If (bsMessageBox("You have uncommitted changes in the data, would you like to save these changes before submitting a request to reprocess the data?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Save Changes?") = NorteVo.bsMsgBox.ReturnValues.Yes) Then
                    Save()
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            If m_IsConnected = True Then
                ValidateCurrentCustomer()
                Try
                    ' ProcessDate is taken from the first header row and used only in the user
                    ' message and the log. The queries below use m_CurrentProcessDate.
                    If (gvHeader.RowCount > 0) Then
                        Dim PDateTemp As Date = CDate(gvHeader.GetRowCellValue(0, "PROCESS_DATE"))
                        ProcessDate = Format(PDateTemp, m_DBDateFormat)
                        If Not ProcessDate Is Nothing Then ProcessDate = ProcessDate.ToUpper()
                    End If
                Catch ex As Exception
                Finally
                    ' Any failure reading or converting the header date is ignored here, and an
                    ' empty result falls back to today's date in the database format, which is
                    ' logged.
                    If (ProcessDate Is Nothing) Then ProcessDate = ""
                    If ProcessDate.Trim() = "" Then
                        ProcessDate = Format(Now, m_DBDateFormat)
                        BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "Invalid Process Date (Nothing), defaulting to today: " & ProcessDate)
                    End If
                End Try

                ' Earlier dates that are not yet sent to VMI block the request, so days are
                ' reprocessed in order.
                Msg = "SELECT * FROM VMI_SUMMARY WHERE CUSTOMER_ID = " & prepForSQL(m_CurrentCustomer) & " AND PROCESS_DATE < " & prepForSQL(m_CurrentProcessDate) & " AND SENT_TO_VMI IS NULL"
                dtTest = dbi.RunQuery(Msg, 240, ErrMsg)
                If Not (dtTest Is Nothing) AndAlso dtTest.Rows.Count > 0 Then
                    HasReason = True
                    Me.Cursor = Cursors.Default
                    bsMessageBox("Unable to reprocess this customer at this time." & sr & sr & "Reason: There is data for a previous day that has not been processed yet.", , , "Error")
                    Return
                End If

                Msg = "SELECT * FROM VMI_QUEUE_PROCESS WHERE CUSTOMER_ID = " & prepForSQL(m_CurrentCustomer) & " AND PROCESS_DATE = " & prepForSQL(m_CurrentProcessDate) & " AND STATUS = 'Queued'"
                dtTest = dbi.RunQuery(Msg, 240, ErrMsg)
                If Not (dtTest Is Nothing) AndAlso dtTest.Rows.Count > 0 Then
                    HasReason = True
                    Me.Cursor = Cursors.Default
                    bsMessageBox(m_CurrentCustomer & " has already been submitted to reprocess and is currently in the queue for " & ProcessDate, , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                    Return
                End If

                ' The new ordinal is one more than the largest stored value. For example, a
                ' maximum of 41 gives 42, and an empty table or a NULL maximum keeps the starting
                ' value of 1.
                Msg = "SELECT MAX(ORDINAL) FROM VMI_QUEUE_PROCESS"
                dtTest = dbi.RunQuery(Msg, 240, ErrMsg)
                If (Not dtTest Is Nothing AndAlso dtTest.Rows.Count > 0 AndAlso Not IsDBNull(dtTest.Rows(0)(0))) Then
                    Ordinal = CInt(dtTest.Rows(0)(0))
                    Ordinal += 1
                End If

                Msg = ""
                Msg &= "INSERT INTO VMI_QUEUE_PROCESS(CUSTOMER_ID, SUBMITTED_BY, DATE_SUBMITTED, PARAM_NAME1, PARAM_VALUE1, PARAM_NAME2, PARAM_VALUE2, STATUS, DATE_COMPLETED, ORDINAL, PROCESS_DATE) VALUES ("
                Msg &= "'" & Replace(m_CurrentCustomer, "'", "''") & "', "
                Msg &= "'" & Replace(m_CurrentUserName, "'", "''") & "', "
                ' The submit time comes from the server clock on the three named database types
                ' and from the local clock, formatted with m_DBDateFormat, on any other type.
                If (m_DBType = "ORACLE") Then
                    Msg &= "SYSDATE, "
                ElseIf (m_DBType = "MSSQL") Then
                    Msg &= "GETDATE(), "
                ElseIf (m_DBType = "MYSQL") Then
                    Msg &= "NOW(), "
                Else
                    Msg &= "'" & Format(Now, m_DBDateFormat) & "', "
                End If
                ' The two name/value pairs pass the customer and the process date as parameters;
                ' the process date value is upper-cased here but not in the PROCESS_DATE column.
                Msg &= "'RetailerId', "
                Msg &= prepForSQL(m_CurrentCustomer) & ", "
                Msg &= "'ProcessDate', "
                Msg &= prepForSQL(m_CurrentProcessDate).ToUpper() & ", "
                Msg &= "'Queued', "
                Msg &= "NULL, "
                Msg &= Ordinal.ToString() & ", "
                Msg &= prepForSQL(m_CurrentProcessDate)
                Msg &= ")"

                dbi.RunNonQuery(db, Msg, 30, ErrMsg)

                ' Success is judged only by an empty ErrMsg after the insert.
                If (ErrMsg Is Nothing) Then ErrMsg = ""
                If ErrMsg.Trim() <> "" Then
                    Me.Cursor = Cursors.Default
                    bsMessageBox(ErrMsg, , , "Errors")
                Else
                    Me.Cursor = Cursors.Default
                    bsMessageBox(m_CurrentCustomer & " has been submitted to the server for reprocessing!", , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Submitted")
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets fixed pixel widths so the descriptive columns get most of the room and the validation
    ''' flag columns stay narrow.
    ''' </summary>
    Private Sub SizeColumns()
        gcPROCESS_ACTION.Width = 64
        gcPROCESS_DATE.Width = 64
        gcCUSTOMER_ID.Width = 72
        gcORIG_DUNS.Width = 88
        gcVMI_LOCATION.Width = 69
        gcORIG_GTIN.Width = 85
        gcITEM_NUMBER.Width = 85
        gcITEM_DESC.Width = 150

        gcIS_VALID.Width = 40
        gcIS_VALID_VMI.Width = 45
        gcIS_VALID_ITEM.Width = 35
        gcIS_VALID_DUNS.Width = 35
        gcIS_DUPLICATE.Width = 30
        gcIS_ONHAND_ZERO.Width = 34
        gcIS_SHORT_SHIP.Width = 35
        gcIS_DISCONTINUED.Width = 42
        gcIS_NEG_QTY.Width = 35
    End Sub

    ''' <summary>
    ''' Builds a detail filter that matches the focused header row on REC_DATE and the five key
    ''' columns, so the detail grid shows only that header's rows.
    ''' </summary>
    Private Sub gvHeader_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvHeader.FocusedRowChanged
        Dim RecDate As Date = Nothing
        Dim CustomerId As String = Nothing
        Dim VMILoc As String = Nothing
        Dim ItemNumber As String = Nothing
        Dim OrigDuns As String = Nothing
        Dim ItemGtin As String = Nothing
        Dim Filter As String = ""
        ' A DBNull cell leaves the variable at Nothing, which the filter below turns into an IS
        ' NULL test.
        If (Not IsDBNull(gvHeader.GetFocusedRowCellValue(gcREC_DATE))) Then
            RecDate = CDate(gvHeader.GetFocusedRowCellValue(gcREC_DATE))
        Else
            RecDate = Nothing
        End If

        If (Not IsDBNull(gvHeader.GetFocusedRowCellValue(gcCUSTOMER_ID))) Then
            CustomerId = CStr(gvHeader.GetFocusedRowCellValue(gcCUSTOMER_ID))
        Else
            CustomerId = Nothing
        End If

        If (Not IsDBNull(gvHeader.GetFocusedRowCellValue(gcVMI_LOCATION))) Then
            VMILoc = CStr(gvHeader.GetFocusedRowCellValue(gcVMI_LOCATION))
        Else
            VMILoc = Nothing
        End If

        If (Not IsDBNull(gvHeader.GetFocusedRowCellValue(gcITEM_NUMBER))) Then
            ItemNumber = CStr(gvHeader.GetFocusedRowCellValue(gcITEM_NUMBER))
        Else
            ItemNumber = Nothing
        End If

        If (Not IsDBNull(gvHeader.GetFocusedRowCellValue(gcORIG_DUNS))) Then
            OrigDuns = CStr(gvHeader.GetFocusedRowCellValue(gcORIG_DUNS))
        Else
            OrigDuns = Nothing
        End If

        If (Not IsDBNull(gvHeader.GetFocusedRowCellValue(gcORIG_GTIN))) Then
            ItemGtin = CStr(gvHeader.GetFocusedRowCellValue(gcORIG_GTIN))
        Else
            ItemGtin = Nothing
        End If


        Filter = ""
        ' A Nothing Date equals Date.MinValue, so a header with no REC_DATE filters for detail
        ' rows with a null REC_DATE.
        If (RecDate = Date.MinValue) Then
            Filter &= "[REC_DATE] IS NULL"
        Else
            ' The # characters make the date a date literal in the grid's filter syntax, written
            ' month first.
            Filter &= "[REC_DATE] = " & Format(RecDate, "#MM/dd/yyyy#")
        End If

        Filter &= " AND "
        Filter += "[CUSTOMER_ID]" + prep(CustomerId)

        Filter &= " AND "
        Filter += "[ORIG_DUNS]" + prep(OrigDuns)

        Filter &= " AND "
        Filter += "[VMI_LOCATION]" + prep(VMILoc)

        Filter &= " AND "
        Filter += "[ITEM_NUMBER]" + prep(ItemNumber)

        Filter &= " AND "
        Filter += "[ORIG_GTIN]" + prep(ItemGtin)


        gvDetail.ActiveFilterEnabled = True
        gvDetail.ActiveFilterString = Filter
    End Sub

    ''' <summary>
    ''' Returns the comparison part of one filter term: IS NULL for a missing value, otherwise an
    ''' equality against the value run through SqlText and wrapped in single quotes.
    ''' </summary>
    Private Function prep(ByVal value As Object) As Object
        If (value Is Nothing) Then
            Return "IS NULL"
        End If
        Return " = '" + SqlText(value) + "'"
    End Function

    ''' <summary>
    ''' Turns a value into an SQL literal. A string has each apostrophe doubled and is quoted, so
    ''' O'Hara becomes 'O''Hara'. A Date is formatted with m_DBDateFormat and quoted. Any other
    ''' object goes through ToString and the same quoting, and a Nothing value reaches the last
    ''' branch and yields the unquoted literal 0.
    ''' </summary>
    Private Function prepForSQL(ByVal value As Object) As String
        Dim Result As String = Nothing
        Dim TempDate As Date = Nothing
        If (TypeOf value Is String) Then
            If (value Is Nothing) Then
                Return "''"
            End If
            Result = CStr(value)
            Result = "'" + Result.Replace("'", "''") + "'"
        ElseIf (TypeOf value Is Date) Then
            If (value Is Nothing) Then
                Result = "''"
            Else
                TempDate = CDate(value)
                Result = Format(TempDate, m_DBDateFormat)
                Result = "'" + Result + "'"
            End If
        Else
            If value Is Nothing Then
                Result = "0"
            Else
                Result = value.ToString()
                Result = "'" + Result.Replace("'", "''") + "'"
            End If
        End If

        If (Result Is Nothing) Then
            Result = "''"
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Each drop-down closing, in either the header or the detail editor set, sends the chosen
    ''' value to all visible detail rows and to the focused header row.
    ''' </summary>
    Private Sub repITEM_NUMBER_COMBO_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repITEM_NUMBER_COMBO.CloseUp
        OnCellValueChanged("ITEM_NUMBER", e.Value, True)
    End Sub

    Private Sub repORIG_DUNS_COMBO_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repORIG_DUNS_COMBO.CloseUp
        OnCellValueChanged("ORIG_DUNS", e.Value, True)
    End Sub

    Private Sub repVMI_LOCATION_COMBO_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repVMI_LOCATION_COMBO.CloseUp
        OnCellValueChanged("VMI_LOCATION", e.Value, True)
    End Sub

    Private Sub repdITEM_NUMBER_COMBO_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repdITEM_NUMBER_COMBO.CloseUp
        OnCellValueChanged("ITEM_NUMBER", e.Value, True)
    End Sub

    Private Sub repdORIG_DUNS_COMBO_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repdORIG_DUNS_COMBO.CloseUp
        OnCellValueChanged("ORIG_DUNS", e.Value, True)
    End Sub

    Private Sub repdVMI_LOCATION_COMBO_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repdVMI_LOCATION_COMBO.CloseUp
        OnCellValueChanged("VMI_LOCATION", e.Value, True)
    End Sub

    ''' <summary>
    ''' Besides copying the chosen action, it passes the new value to ProcessActionChanged.
    ''' </summary>
    Private Sub repPROCESS_ACTION_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles repPROCESS_ACTION.CloseUp
        OnCellValueChanged("PROCESS_ACTION", e.Value, True)
        ProcessActionChanged(e.Value)
    End Sub

    ''' <summary>
    ''' Header edits go to the detail rows but are not written back to the header, because the
    ''' header already holds the value.
    ''' </summary>
    Private Sub gvHeader_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvHeader.CellValueChanged
        OnCellValueChanged(e, False)
    End Sub

    Private Sub gvDetail_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvDetail.CellValueChanged
        ' The focused row handle is read before OnCellValueChanged, which moves focus while it
        ' rewrites the rows.
        Dim rh As Integer = gvDetail.FocusedRowHandle
        OnCellValueChanged(e, True)
        ' When the edit was made by code under the lock, the Override marking below is skipped.
        If (m_LockEvents = True) Then Return

        If e.Column.FieldName = "ITEM_NUMBER" Or e.Column.FieldName = "VMI_LOCATION" AndAlso rh <> Integer.MinValue Then
            Try
                ' The lock stops this SetRowCellValue from raising the same handler again for
                ' PROCESS_ACTION.
                m_LockEvents = True
                gvDetail.BeginDataUpdate()
                gvDetail.SetRowCellValue(rh, "PROCESS_ACTION", "Override")
            Catch ex As Exception
            Finally
                gvDetail.EndDataUpdate()
                m_LockEvents = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Grid-event form of the guard below. Both forms set m_LockEvents around SetCellValues,
    ''' because each SetRowCellValue there raises CellValueChanged again, and those nested calls
    ''' must return at once. Exceptions are swallowed, and the flag is always cleared.
    ''' </summary>
    Private Sub OnCellValueChanged(ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs, ByVal ChangeHeader As Boolean)
        If (m_LockEvents = True) Then Return
        Try
            m_LockEvents = True
            SetCellValues(e.Column.FieldName, e.Value, ChangeHeader)
        Catch ex As Exception
        Finally
            m_LockEvents = False
        End Try
    End Sub

    Private Sub OnCellValueChanged(ByVal FieldName As String, ByVal Value As Object, ByVal ChangeHeader As Boolean)
        If (m_LockEvents = True) Then Return
        Try
            m_LockEvents = True
            SetCellValues(FieldName, Value, ChangeHeader)
        Catch ex As Exception
        Finally
            m_LockEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies one field value into every visible detail row, optionally into the focused header
    ''' row, and then updates the header's PROCESS_ACTION.
    ''' </summary>
    Private Sub SetCellValues(ByVal FieldName As String, ByVal Value As Object, ByVal ChangeHeader As Boolean)
        Dim rh As Integer
        Dim Temp As String = ""
        Dim ProcessAction As String = ""
        Try
            ' Focus is moved to the second visible row here, and the Finally block puts it back on
            ' the first one; DoEvents lets the grid handle the focus change before the batch
            ' update starts.
            rh = gvDetail.GetVisibleRowHandle(1)
            gvDetail.FocusedRowHandle = rh
            Application.DoEvents()

            gvDetail.BeginDataUpdate()
            gvHeader.BeginDataUpdate()

            rh = gvDetail.GetVisibleRowHandle(0)
            ' Rows are walked by visible index; a handle of Integer.MinValue marks that no further
            ' visible row exists.
            While rh <> Integer.MinValue
                gvDetail.SetRowCellValue(rh, FieldName, Value)

                ' Changing the item number or location forces each row's action to Override.
                If (FieldName = "ITEM_NUMBER" Or FieldName = "VMI_LOCATION") Then
                    gvDetail.SetRowCellValue(rh, "PROCESS_ACTION", "Override")
                End If

                rh = gvDetail.GetVisibleRowHandle(gvDetail.GetNextVisibleRow(gvDetail.GetVisibleIndex(rh)))

            End While

            If (ChangeHeader = True) Then
                gvHeader.SetFocusedRowCellValue(FieldName, Value)
            End If

            ProcessAction = Convert.ToString(gvHeader.GetRowCellValue(gvHeader.FocusedRowHandle, "PROCESS_ACTION"))
            ' A blank action counts as New, and New becomes Reprocess. For example, a blank header
            ' with a DUNS change ends as Reprocess, while an ITEM_NUMBER change then has the next
            ' step overwrite it with Override.
            If (String.IsNullOrEmpty(ProcessAction)) Then ProcessAction = "New"
            If (ProcessAction = "New") Then
                gvHeader.SetFocusedRowCellValue("PROCESS_ACTION", "Reprocess")
            End If

            If (FieldName = "ITEM_NUMBER" Or FieldName = "VMI_LOCATION") Then
                gvHeader.SetFocusedRowCellValue("PROCESS_ACTION", "Override")
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            ' Ends both batch updates and refocuses the first visible row even after an error,
            ' then re-applies the filtering through TriggerReFilter.
            gvDetail.EndDataUpdate()
            gvHeader.EndDataUpdate()

            rh = gvDetail.GetVisibleRowHandle(0)
            gvDetail.FocusedRowHandle = rh
            Application.DoEvents()
            TriggerReFilter()

        End Try
    End Sub

#End Region

#Region " Database Support "

    Private Function ValidateWebServices() As Boolean
        Return Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)
    End Function

    ''' <summary>
    ''' Rebuilds every database object from scratch: it closes the old ones, checks the web service,
    ''' reads the connection string, database type and date format from its system settings, and
    ''' connects. Returns m_IsConnected, which stays False whenever the web service check or the
    ''' connection fails.
    ''' </summary>
    Private Function ValidateNorteNixDatabaseConnection() As Boolean
        Dim dbConnStr As String = ""
        Dim cols As New ArrayList
        Dim detailCols As New ArrayList
        Dim configCols As New ArrayList
        Dim csCols As New ArrayList
        Try
            Me.Cursor = Cursors.WaitCursor
            m_IsConnected = False
            CloseDatabase()
            If (ValidateWebServices()) Then
                m_DBConnString = ws.GetSystemSetting("NorteNixConnectString", GenCert("GetSystemSetting"))
                m_DBType = ws.GetSystemSetting("NorteNixDatabaseType", GenCert("GetSystemSetting"))
                m_DBDateFormat = ws.GetSystemSetting("NorteNixDBDateFormat", GenCert("GetSystemSetting"))
                ' The type string is mapped to a connection type, and an unrecognized name falls
                ' back to Internal.
                dbi = New BrasaZa.DatabaseClasses.DBInstance(m_DBConnString, GetNorteNixDBType(m_DBType))
                db = dbi.Connect
                If (Not dbi.IsConnected) Then
                    m_IsConnected = False
                    siDbConnectionStatus.Caption = NOT_CONNECTED_TEXT
                Else
                    m_IsConnected = True
                    siDbConnectionStatus.Caption = CONNECTED_TEXT
                    ' Header rows are identified by the six key columns below and detail rows by
                    ' REC_ID; both editors report progress to UpdateStatus.
                    Try
                        cols.Add("PROCESS_DATE")
                        cols.Add("CUSTOMER_ID")
                        cols.Add("ORIG_DUNS")
                        cols.Add("VMI_LOCATION")
                        cols.Add("ORIG_GTIN")
                        cols.Add("ITEM_NUMBER")
                        tfHeader = New GenericTableEditorFunctions(m_DBConnString, GetNorteNixDBType(m_DBType), m_DBDateFormat, 1000, "VMI_HOLD_HEADER", cols, "", "")
                        AddHandler tfHeader.UpdateProgress, AddressOf UpdateStatus
                        tfHeader.Connect()

                        detailCols.Add("REC_ID")
                        tfDetail = New GenericTableEditorFunctions(m_DBConnString, GetNorteNixDBType(m_DBType), m_DBDateFormat, 1000, "VMI_HOLD_DETAIL", detailCols, "", "")
                        AddHandler tfDetail.UpdateProgress, AddressOf UpdateStatus
                        tfDetail.Connect()

                    Catch ex As Exception
                        bsMessageBox(ex.Message, , , "Error")
                    End Try
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            m_IsConnected = False
            bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return m_IsConnected
    End Function

    ''' <summary>
    ''' Releases the connection, the instance and both table editors. Each is set to Nothing so that
    ''' a repeated call, or the call made before reconnecting, does nothing for objects already
    ''' closed.
    ''' </summary>
    Private Sub CloseDatabase()
        If (Not db Is Nothing) Then
            db.Close()
            db.Dispose()
            db = Nothing
        End If
        If (Not dbi Is Nothing) Then
            dbi.Close()
            dbi = Nothing
        End If
        If (Not tfHeader Is Nothing) Then
            tfHeader.Cleanup()
            tfHeader = Nothing
        End If
        If (Not tfDetail Is Nothing) Then
            tfDetail.Cleanup()
            tfDetail = Nothing
        End If

    End Sub

    Private Function GetNorteNixDBType(ByVal dbTypeString As String) As DBInstance.DatabaseClasses.ConnectionTypes
        Dim result As DBInstance.DatabaseClasses.ConnectionTypes = DBInstance.DatabaseClasses.ConnectionTypes.Internal
        ' Matching ignores case because the string is upper-cased, but a Nothing argument throws
        ' an exception here.
        Dim typeString As String = dbTypeString.ToUpper()

        Select Case typeString
            Case "INTERNAL"
                result = DBInstance.DatabaseClasses.ConnectionTypes.Internal
            Case "MSSQL"
                result = DBInstance.DatabaseClasses.ConnectionTypes.MSSQL
            Case "ORACLE"
                result = DBInstance.DatabaseClasses.ConnectionTypes.Oracle
            Case "OLEDB"
                result = DBInstance.DatabaseClasses.ConnectionTypes.OLEDB
            Case "ODBC"
                result = DBInstance.DatabaseClasses.ConnectionTypes.ODBC
            Case "MYSQL"
                result = DBInstance.DatabaseClasses.ConnectionTypes.MySQL
        End Select

        Return result
    End Function

#End Region

End Class
