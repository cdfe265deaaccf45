''' <summary>
''' Shows a per-customer summary grid and a process-queue grid, both read from a database whose
''' connection string, type and date format are fetched from a web service when the form loads. On
''' load the connection is checked first, then the customer combo, summary grid and process grid are
''' filled and the customer filter is applied; after that a timer reloads only the process grid
''' until a load fails. Every query depends on the shared dbi/db pair, m_IsConnected and
''' m_DBDateFormat. Two flags, m_IsLoadingForm and m_InRefreshTimer, stop handlers from running
''' during a reload. User actions queue or cancel reprocess requests, force the held data to be
''' sent, print or export either grid, and open detail or analysis windows.
''' </summary>
Public Class VMIConsoleMain

    ''' <summary>
    ''' Used by ValidateWebServices before each web-service call, and handed on to the analysis
    ''' window.
    ''' </summary>
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Timeout in seconds; the constructor raises anything below 60 to 60. It goes to the
    ''' web-service check and is the command timeout for the cancel and ignore-and-send statements.
    ''' </summary>
    Private m_Timeout As Integer
    ''' <summary>
    ''' Delimiter handed to the GetObjectId parser when IsUserInRole splits the role-id response,
    ''' and forwarded to the analysis window.
    ''' </summary>
    Private m_AppSeparator As String
    ''' <summary>
    ''' Web-service proxy. It is passed to Globals.ValidateWebServiceConnection before each use and
    ''' is disposed and cleared when the form closes.
    ''' </summary>
    Private ws As NorteVo.LanreVex.LanreVexWebServices
    ''' <summary>
    ''' Identifies the user in the role-membership call.
    ''' </summary>
    Private m_CurrentUserId As Integer
    ''' <summary>
    ''' Written into SUBMITTED_BY when a reprocess request is queued and when a queued request is
    ''' cancelled.
    ''' </summary>
    Private m_CurrentUserName As String
    ''' <summary>
    ''' When True, the role-based hiding of the delete and override links in
    ''' ValidateNorteNixDatabaseConnection is skipped.
    ''' </summary>
    Private m_IsSysAdmin As Boolean

    ''' <summary>
    ''' All three settings are read from the web service in ValidateNorteNixDatabaseConnection, each
    ''' time that method runs.
    ''' </summary>
    Private m_DBConnString As String
    ''' <summary>
    ''' Picks the connection type through GetNorteNixDBType. ReprocessCustomer also compares it
    ''' verbatim against ORACLE, MSSQL and MYSQL to choose a current-date function.
    ''' </summary>
    Private m_DBType As String
    ''' <summary>
    ''' Format string used for every date literal sent to the database and for the cutoff dates of
    ''' the grids. It is empty until a connection attempt has fetched it.
    ''' </summary>
    Private m_DBDateFormat As String
    ''' <summary>
    ''' Runs the SELECT queries. It is also passed to the remove-loads dialog, so that dialog works
    ''' on this form's connection.
    ''' </summary>
    Private dbi As BrasaZa.DatabaseClasses.DBInstance
    ''' <summary>
    ''' The connection returned by dbi.Connect; every INSERT and UPDATE is run through it.
    ''' CloseDatabase closes it before dbi.
    ''' </summary>
    Private db As System.Data.Common.DbConnection
    ''' <summary>
    ''' Gate for every query. When False, the load methods bind empty tables and the write actions
    ''' do nothing or report that there is no connection.
    ''' </summary>
    Private m_IsConnected As Boolean

    ''' <summary>
    ''' Rebuilt from scratch on each summary load and bound to grd. Its column names are the field
    ''' names that gvSummary lookups and cell drawing rely on.
    ''' </summary>
    Private m_Data As DataTable
    ''' <summary>
    ''' Rebuilt on each process-grid load and bound to grdProcesses. The cancel action reads
    ''' CUSTOMER_ID, SUBMITTED_BY, ORDINAL and STATUS back from it through gvProcess.
    ''' </summary>
    Private m_PrcData As DataTable
    ''' <summary>
    ''' True during construction, initial load and the refresh links. While set, the combo's change
    ''' handler does not filter and the header panel is not painted.
    ''' </summary>
    Private m_IsLoadingForm As Boolean
    ''' <summary>
    ''' True while a timer tick reloads the process grid. UpdateStatus calls DoEvents, so clicks can
    ''' run in the middle of a tick; the manual refresh paths check this flag and return early.
    ''' </summary>
    Private m_InRefreshTimer As Boolean

    Private Const NOT_CONNECTED_TEXT As String = "Not Connected!"
    Private Const CONNECTED_TEXT As String = "Connected"
    ''' <summary>
    ''' First item of the customer combo and the value meaning "no filter"; FilterGridOnCustomer
    ''' compares the combo text against it.
    ''' </summary>
    Private Const ALL_CUSTOMERS_TEXT As String = "All Customers"

    ''' <summary>
    ''' Raised on a summary-row double-click with the row's customer and process date, plus a
    ''' display type chosen from the VMI_DETAIL_DISPLAY_TYPE parameter.
    ''' </summary>
    Public Event ShowVMIConsoleDetails(ByVal Customer As String, ByVal ProcessDate As Date, ByVal DisplayType As VMIConsoleDetails.DisplayTypes)


    ''' <summary>
    ''' Only stores settings and sets initial captions; no database or web-service call happens
    ''' until the Load event.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer, ByVal AppSeparator As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal IsSysAdmin As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set before anything else so the combo and header-paint handlers stay inert. The Finally
        ' block of the Load handler clears it.
        m_IsLoadingForm = True

        m_WebServiceURL = WebServiceURL
        m_Timeout = TimeoutInSeconds
        ' For example, 30 becomes 60 and 120 stays 120.
        If (m_Timeout < 60) Then m_Timeout = 60
        m_AppSeparator = AppSeparator
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_IsSysAdmin = IsSysAdmin
        m_IsConnected = False

        ' The caption stays at the not-connected text until ValidateNorteNixDatabaseConnection
        ' succeeds.
        siDbConnectionStatus.Caption = NOT_CONNECTED_TEXT
        siVersion.Caption = ""
    End Sub

#Region " Form Events "

    ''' <summary>
    ''' Order matters here. The connection check must come first because it sets m_IsConnected and
    ''' m_DBDateFormat, which every load uses. The combo must be filled before FilterGridOnCustomer
    ''' reads it, and both grids must be bound before the filter is applied. If the check fails,
    ''' nothing is loaded and the timer stays off.
    ''' </summary>
    Private Sub VMIConsoleMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            m_InRefreshTimer = False
            ' Clears the status bar; the call to DoEvents inside UpdateStatus lets the form paint
            ' before the slow connection work begins.
            UpdateStatus("")

            ''check if we are connected to the VMI database
            If ValidateNorteNixDatabaseConnection() Then
                ' LoadCombos leaves the combo on the all-customers item, so the filter applied
                ' below starts unfiltered.
                LoadCombos()
                LoadSummaryGrid()
                LoadProcessGrid()
                ' Applied after both grids are bound so the filter acts on the new data.
                FilterGridOnCustomer()

                'enable the timer
                PrcRefreshTimer.Enabled = True
            End If

        Catch ex As Exception
            ' Any failure during the initial load is reported in one box. The Finally block still
            ' clears m_IsLoadingForm so the form becomes interactive.
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IsLoadingForm = False
        End Try
    End Sub

    ''' <summary>
    ''' Stops the timer first so a tick cannot query a connection that is being closed. Errors are
    ''' swallowed so closing is never blocked, and the Finally block always restores the cursor and
    ''' clears the caption.
    ''' </summary>
    Private Sub VMIConsoleMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Cursor = Cursors.WaitCursor

            PrcRefreshTimer.Enabled = False
            siDbConnectionStatus.Caption = "Closing Connections..."
            ' Lets the caption change repaint before the blocking close calls.
            Application.DoEvents()

            ' Closes db and then dbi; see CloseDatabase.
            CloseDatabase()

            If (ws IsNot Nothing) Then
                ws.Dispose()
                ws = Nothing
            End If

        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
            siDbConnectionStatus.Caption = ""
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up one row of VMI_PARAMETERS by upper-cased name and returns its PARAMETER_VALUE, or
    ''' "" when there is a query error, no row, a null value or an exception. Each of these cases
    ''' except the null value also shows a message box. Callers treat "" as "use the default"; for
    ''' example, IsNumeric("") is False, so the day windows fall back to 30.
    ''' </summary>
    Private Function GetVMIParameterValue(ByVal ParameterName As String) As String
        Dim dt As DataTable = Nothing
        Dim strErr As String
        Dim strSQL As String = ""
        Dim strResponse As String = ""

        strErr = ""
        strResponse = ""

        Try
            ' A Nothing name becomes "" so ToUpper does not throw; the query then simply finds no
            ' row.
            If ParameterName Is Nothing Then ParameterName = ""
            ' The name is upper-cased before quoting, so a call with "vmi_queue_show_max_days"
            ' matches the row stored as VMI_QUEUE_SHOW_MAX_DAYS.
            strSQL = "SELECT * FROM VMI_PARAMETERS WHERE PARAMETER_NAME = " & prepForSQL(ParameterName.ToUpper)
            dt = dbi.RunQuery(strSQL, 240, strErr)

            If (strErr Is Nothing) Then strErr = ""
            If (strErr.Trim <> "") Then
                Me.Cursor = Cursors.Default
                Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                ' Exit Try leaves the block with strResponse still "", which becomes the return
                ' value.
                Exit Try
            End If

            If dt IsNot Nothing Then
                If (dt.Rows.Count > 0) Then
                    If (Not IsDBNull(dt.Rows(0).Item("PARAMETER_VALUE"))) Then
                        ' When several rows match, only the first is used.
                        strResponse = dt.Rows(0).Item("PARAMETER_VALUE")
                    End If
                Else
                    Me.Cursor = Cursors.Default
                    Call NorteVo.Globals.bsMessageBox("Parameter Name does not exist in VMI_PARAMETERS table: [" & ParameterName.ToUpper & "]", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                End If
            End If

        Catch exError As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(exError.Message & vbCrLf & " in GetVMIParameterValue()", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        End Try

        Return strResponse

    End Function

    ''' <summary>
    ''' Turns a value into a SQL literal. A string has its quotes doubled and is wrapped in quotes,
    ''' so O'Neil becomes 'O''Neil'. A Date is formatted with m_DBDateFormat and quoted without
    ''' upper-casing. Any other value uses ToString and is quoted, so 42 becomes '42'. A Nothing
    ''' argument fails both TypeOf tests and reaches the last branch, which returns an unquoted 0.
    ''' FilterGridOnCustomer also uses this quoting for grid filter strings.
    ''' </summary>
    Private Function prepForSQL(ByVal value As Object) As String
        Dim retVal As String = Nothing
        Dim tempDate As Date = New Date

        If TypeOf (value) Is String Then
            If value Is Nothing Then Return "''"
            retVal = DirectCast(value, String)
            retVal = "'" & retVal.Replace("'", "''") & "'"
        ElseIf TypeOf (value) Is DateTime Then
            If value Is Nothing Then
                retVal = "''"
            Else
                tempDate = DirectCast(value, DateTime)
                ' m_DBDateFormat is only assigned in ValidateNorteNixDatabaseConnection, so date
                ' literals built here match the database only after a connection attempt has run.
                retVal = Format(tempDate, m_DBDateFormat)
                retVal = "'" & retVal & "'"
            End If
        Else
            If value Is Nothing Then
                retVal = "0"
            Else
                ' For example, a Decimal 1.5 becomes '1.5' under the current culture's ToString.
                retVal = value.ToString
                retVal = "'" & retVal.Replace("'", "''") & "'"
            End If
        End If

        'make sure we got a value
        If (retVal Is Nothing) Then
            ' Guarantees the caller always gets a non-Nothing literal to concatenate.
            retVal = "''"
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Fills the customer combo with the distinct, sorted customer IDs found either in VMI_SUMMARY
    ''' (within the day window, or not yet written) or anywhere in VMI_QUEUE_PROCESS. The window
    ''' comes from VMI_SUMMARY_SHOW_MAX_DAYS, default 30. The items are cleared only when the query
    ''' returns a table, so a failed query keeps the previous list. It always resets the selection
    ''' to all customers, so callers that want to keep the selection must set it again afterwards.
    ''' </summary>
    Private Sub LoadCombos()
        Dim dtr As DataRow = Nothing
        Dim dt As DataTable = Nothing

        Dim strErr As String
        Dim strSQL As String = ""

        Dim dtProcessDate As Date
        Dim strProcessDate As String

        strProcessDate = ""
        strErr = ""

        Dim strInterval As String = ""
        Dim strDays As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor

            'get VMI parameters
            strDays = GetVMIParameterValue("VMI_SUMMARY_SHOW_MAX_DAYS")
            ' strInterval is a String, so the CInt result is turned back into text and later
            ' parsed by CDbl. For example, "14" gives a cutoff 14 days before now, and "abc" gives
            ' 30.
            If (IsNumeric(strDays)) Then
                strInterval = CInt(strDays)
            Else
                strInterval = 30
            End If

            If (m_IsConnected) Then
                ' The cutoff is the current time minus the window. It is formatted with the
                ' database date format and upper-cased, so any month name the format produces is
                ' upper case in the literal.
                dtProcessDate = Now.AddDays(CDbl(strInterval) * -1)
                strProcessDate = Format(dtProcessDate, m_DBDateFormat)
                strProcessDate = strProcessDate.ToUpper

                'load customer combo
                strSQL = ""
                strSQL &= "SELECT CUSTOMER_ID FROM "
                strSQL &= "( "
                ' The date cutoff applies only to the summary half. Rows whose WRITTEN is N or
                ' null are included regardless of age, and every customer in the queue table is
                ' included. The UNION plus GROUP BY gives each ID once.
                strSQL &= "SELECT CUSTOMER_ID FROM VMI_SUMMARY WHERE (PROCESS_DATE > '" & strProcessDate & "') OR ((WRITTEN = 'N') OR (WRITTEN IS NULL)) "
                strSQL &= "UNION "
                strSQL &= "SELECT CUSTOMER_ID from VMI_QUEUE_PROCESS "
                strSQL &= ") a "
                strSQL &= "GROUP BY a.CUSTOMER_ID "
                strSQL &= "ORDER BY a.CUSTOMER_ID ASC "
                dt = dbi.RunQuery(strSQL, 240, strErr)

                If (strErr Is Nothing) Then strErr = ""

                ' The error is shown but the method goes on; whether the combo is refilled depends
                ' only on dt being non-Nothing.
                If (strErr.Trim <> "") Then
                    Me.Cursor = Cursors.Default
                    Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                End If

                If dt IsNot Nothing Then
                    cboCustomers.Properties.Items.Clear()

                    'add the "All Customers" option
                    cboCustomers.Properties.Items.Add(ALL_CUSTOMERS_TEXT)

                    Dim customer As String = ""
                    For Each dtr In dt.Rows
                        ' Null and blank IDs are skipped so the combo holds no empty entries.
                        If (Not IsDBNull(dtr.Item("CUSTOMER_ID"))) Then
                            customer = dtr.Item("CUSTOMER_ID")
                            If (customer Is Nothing) Then customer = ""
                            If (customer.Trim <> "") Then
                                cboCustomers.Properties.Items.Add(customer)
                            End If
                        End If
                    Next dtr

                    cboCustomers.EditValue = ALL_CUSTOMERS_TEXT
                End If
            End If

        Catch exError As Exception
            Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds m_Data with a fixed schema and copies the VMI_SUMMARY rows that are within the
    ''' VMI_SUMMARY_SHOW_MAX_DAYS window or not yet written, newest process date first. Numbers and
    ''' flags are converted into display strings. The Finally block always binds m_Data, so after an
    ''' exception partway through the loop the grid shows the rows added up to that point, and when
    ''' not connected it shows an empty table.
    ''' </summary>
    Private Sub LoadSummaryGrid()
        Dim dtc As DataColumn = Nothing
        Dim dtr As DataRow = Nothing
        Dim dt As DataTable = Nothing
        Dim strErr As String, strSQL As String = ""
        Dim num As Decimal = 0
        Dim strProcessDate As String = ""
        Dim dtProcessDate As Date
        Dim newRow As DataRow = Nothing
        Dim FilesReceived As Integer = 0

        Dim strInterval As String = "", strDays As String = ""

        strErr = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            'get VMI parameters
            strDays = GetVMIParameterValue("VMI_SUMMARY_SHOW_MAX_DAYS")
            If (IsNumeric(strDays)) Then
                strInterval = CInt(strDays)
            Else
                strInterval = 30
            End If

            ' A new table is created on every call instead of clearing the old one, so the grid is
            ' rebound to a fresh object each time.
            m_Data = Nothing
            m_Data = New DataTable

            ' PCT_COMPLETE stays Integer because mnuAnalyzeMissingData reads it back as a number.
            ' IS_VALID_TO_PROCESS holds exactly "Yes" or "No", which the summary cell-draw handler
            ' compares against. SENT_TO_VMI is "" when not sent, which the analysis menu checks.
            dtc = New DataColumn("CUSTOMER_ID", GetType(String))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("PROCESS_DATE", GetType(DateTime))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("PCT_COMPLETE", GetType(Integer))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("PCT_VALID", GetType(String))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("NUM_FILES_RCVD", GetType(String))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("NUM_RECS_RCVD", GetType(String))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("IS_VALID_TO_PROCESS", GetType(String))
            m_Data.Columns.Add(dtc)

            dtc = New DataColumn("SENT_TO_VMI", GetType(String))
            m_Data.Columns.Add(dtc)

            If (m_IsConnected) Then
                dtProcessDate = Now.AddDays(CDbl(strInterval) * -1)
                strProcessDate = Format(dtProcessDate, m_DBDateFormat)
                strProcessDate = strProcessDate.ToUpper
                ' Same cutoff and WRITTEN rule as the customer combo, so every customer listed
                ' there that has summary data has rows here.
                strSQL = "SELECT * FROM VMI_SUMMARY WHERE (PROCESS_DATE > '" & strProcessDate & "') OR ((WRITTEN = 'N') OR (WRITTEN IS NULL)) ORDER BY PROCESS_DATE DESC"
                dt = dbi.RunQuery(strSQL, 240, strErr)

                If (strErr Is Nothing) Then strErr = ""
                If (strErr.Trim <> "") Then
                    Me.Cursor = Cursors.Default
                    Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                End If

                If dt IsNot Nothing Then
                    For Each dtr In dt.Rows
                        newRow = m_Data.NewRow
                        newRow.Item("CUSTOMER_ID") = dtr.Item("CUSTOMER_ID")
                        newRow.Item("PROCESS_DATE") = dtr.Item("PROCESS_DATE")

                        ' A null or negative value becomes 0; any other value, including one above
                        ' 100, is copied unchanged. For example, -5 gives 0 and 87 gives 87.
                        If (Not IsDBNull(dtr.Item("PCT_COMPLETE"))) Then
                            If (dtr.Item("PCT_COMPLETE") > 100) Then
                                newRow.Item("PCT_COMPLETE") = dtr.Item("PCT_COMPLETE")
                            ElseIf (dtr.Item("PCT_COMPLETE") < 0) Then
                                newRow.Item("PCT_COMPLETE") = 0
                            Else
                                newRow.Item("PCT_COMPLETE") = dtr.Item("PCT_COMPLETE")
                            End If
                        Else
                            newRow.Item("PCT_COMPLETE") = 0
                        End If

                        If (Not IsDBNull(dtr.Item("PCT_VALID"))) Then
                            ' For example, 97.5 becomes "97.50%" and 1234.5 becomes "1,234.50%"; a
                            ' null value becomes "0%".
                            num = CDec(dtr.Item("PCT_VALID"))
                            newRow.Item("PCT_VALID") = Format$(num, "#,##0.00") & "%"
                        Else
                            newRow.Item("PCT_VALID") = "0%"
                        End If

                        If (Not IsDBNull(dtr.Item("NUM_FILES_RCVD"))) Then
                            ' The trailing 0 in the pattern keeps a zero visible: 12345 becomes
                            ' "12,345" and 0 becomes "0". FilesReceived is reused below for the
                            ' record count.
                            FilesReceived = CInt(dtr.Item("NUM_FILES_RCVD"))
                            newRow.Item("NUM_FILES_RCVD") = Format$(FilesReceived, "###,###,##0")
                        Else
                            newRow.Item("NUM_FILES_RCVD") = "0"
                        End If

                        If (Not IsDBNull(dtr.Item("NUM_RECS_RCVD"))) Then
                            FilesReceived = CInt(dtr.Item("NUM_RECS_RCVD"))
                            newRow.Item("NUM_RECS_RCVD") = Format$(FilesReceived, "###,###,##0")
                        Else
                            newRow.Item("NUM_RECS_RCVD") = "0"
                        End If

                        If (Not IsDBNull(dtr.Item("IS_VALID_TO_PROCESS"))) Then
                            ' Only "Y" maps to "Yes"; "N", any other value and null all give "No",
                            ' which the summary cell drawing shows in bold red.
                            If (dtr.Item("IS_VALID_TO_PROCESS") = "Y") Then
                                newRow.Item("IS_VALID_TO_PROCESS") = "Yes"
                            ElseIf (dtr.Item("IS_VALID_TO_PROCESS") = "N") Then
                                newRow.Item("IS_VALID_TO_PROCESS") = "No"
                            Else
                                newRow.Item("IS_VALID_TO_PROCESS") = "No"
                            End If
                        Else
                            newRow.Item("IS_VALID_TO_PROCESS") = "No"
                        End If

                        If (Not IsDBNull(dtr.Item("SENT_TO_VMI"))) Then
                            ' Shown as month/day/year with 12-hour time and AM/PM. A null value
                            ' gives "", and the analysis menu reads "" as not yet sent.
                            newRow.Item("SENT_TO_VMI") = Format(CDate(dtr.Item("SENT_TO_VMI")), "MM/dd/yyyy hh:mm tt")
                        Else
                            newRow.Item("SENT_TO_VMI") = ""
                        End If

                        m_Data.Rows.Add(newRow)

                    Next dtr
                End If
            End If

        Catch exError As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Try
                ' Binding in Finally means the grid is always pointed at the newest table, even
                ' after a query error.
                grd.DataSource = m_Data
                grd.RefreshDataSource()

            Catch exError As Exception
                Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+R reloads only the process grid. It returns early if a timer tick is mid-reload. On
    ''' success it re-enables the timer, since a failed tick turns the timer off.
    ''' </summary>
    Private Sub VMIConsoleMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If (e.Control = True) Then
            If (e.KeyCode = Keys.R) Then
                'refresh the grid
                If (m_InRefreshTimer) Then Exit Sub
                If (LoadProcessGrid()) Then
                    'enable the timer
                    PrcRefreshTimer.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments after reprocess, cancel and override actions, to
    ''' reload the queue grid and restart the timer.
    ''' </summary>
    Private Sub llRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llRefresh.Click
        'refresh the grid
        If (m_InRefreshTimer) Then Exit Sub
        If (LoadProcessGrid()) Then

            'enable the timer
            PrcRefreshTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag for the whole tick so manual refreshes triggered through DoEvents return
    ''' early. A failed load disables the timer, which stops a lost connection from raising an error
    ''' box on every tick. The Finally block always clears the flag and the status text.
    ''' </summary>
    Private Sub PrcRefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrcRefreshTimer.Tick
        Try
            m_InRefreshTimer = True
            UpdateStatus("Refreshing Processes...")
            If (Not LoadProcessGrid()) Then
                'disable the timer
                PrcRefreshTimer.Enabled = False
            End If
        Catch ex As Exception

        Finally
            m_InRefreshTimer = False
            UpdateStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds m_PrcData from VMI_QUEUE_PROCESS rows submitted within the VMI_QUEUE_SHOW_MAX_DAYS
    ''' window (default 30), newest first, with ORDINAL breaking ties. It returns False only on a
    ''' query error or an exception; when not connected it binds an empty table and returns True.
    ''' Rows are still copied after a reported query error if a table came back.
    ''' </summary>
    Private Function LoadProcessGrid() As Boolean
        Dim dtc As DataColumn = Nothing
        Dim dtr As DataRow = Nothing
        Dim dt As DataTable = Nothing
        Dim strErr As String, strSQL As String = ""

        Dim strDays As String = ""

        Dim strProcessDate As String = ""
        Dim dtProcessDate As Date
        Dim newRow As DataRow = Nothing
        Dim GridLoadedOk As Boolean = True

        Dim intDays As Integer

        strErr = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            'get VMI parameters
            strDays = GetVMIParameterValue("VMI_QUEUE_SHOW_MAX_DAYS")
            If (IsNumeric(strDays)) Then
                intDays = CInt(strDays)
            Else
                intDays = 30
            End If

            m_PrcData = Nothing
            m_PrcData = New DataTable

            dtc = New DataColumn("CUSTOMER_ID", GetType(String))
            m_PrcData.Columns.Add(dtc)

            dtc = New DataColumn("PROCESS_DATE", GetType(DateTime))
            m_PrcData.Columns.Add(dtc)

            dtc = New DataColumn("SUBMITTED_BY", GetType(String))
            m_PrcData.Columns.Add(dtc)

            dtc = New DataColumn("DATE_SUBMITTED", GetType(String))
            m_PrcData.Columns.Add(dtc)

            dtc = New DataColumn("STATUS", GetType(String))
            m_PrcData.Columns.Add(dtc)

            dtc = New DataColumn("DATE_COMPLETED", GetType(String))
            m_PrcData.Columns.Add(dtc)

            ' ORDINAL identifies a request, together with customer and submitter, when the cancel
            ' action builds its UPDATE.
            dtc = New DataColumn("ORDINAL", GetType(Integer))
            m_PrcData.Columns.Add(dtc)

            If (m_IsConnected) Then
                dtProcessDate = Now.AddDays(intDays * -1)
                strProcessDate = Format(dtProcessDate, m_DBDateFormat)
                strProcessDate = strProcessDate.ToUpper
                strSQL = "SELECT * FROM VMI_QUEUE_PROCESS WHERE DATE_SUBMITTED > '" & strProcessDate & "' ORDER BY DATE_SUBMITTED DESC, ORDINAL DESC"
                dt = dbi.RunQuery(strSQL, 240, strErr)

                If (strErr Is Nothing) Then strErr = ""
                If (strErr.Trim <> "") Then
                    Me.Cursor = Cursors.Default
                    ' Marks the load as failed so the timer tick switches the timer off.
                    GridLoadedOk = False
                    Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                End If

                If dt IsNot Nothing Then
                    For Each dtr In dt.Rows
                        newRow = m_PrcData.NewRow
                        newRow.Item("CUSTOMER_ID") = dtr.Item("CUSTOMER_ID")

                        ' Null text columns become "" so the status cell drawing and the cancel
                        ' check never see DBNull.
                        If (Not IsDBNull(dtr.Item("SUBMITTED_BY"))) Then
                            newRow.Item("SUBMITTED_BY") = dtr.Item("SUBMITTED_BY")
                        Else
                            newRow.Item("SUBMITTED_BY") = ""
                        End If

                        If (Not IsDBNull(dtr.Item("DATE_SUBMITTED"))) Then
                            ' Same 12-hour display format as the summary grid's sent column.
                            newRow.Item("DATE_SUBMITTED") = Format(CDate(dtr.Item("DATE_SUBMITTED")), "MM/dd/yyyy hh:mm tt")
                        Else
                            newRow.Item("DATE_SUBMITTED") = ""
                        End If

                        If (Not IsDBNull(dtr.Item("STATUS"))) Then
                            newRow.Item("STATUS") = dtr.Item("STATUS")
                        Else
                            newRow.Item("STATUS") = ""
                        End If

                        If (Not IsDBNull(dtr.Item("DATE_COMPLETED"))) Then
                            newRow.Item("DATE_COMPLETED") = Format(CDate(dtr.Item("DATE_COMPLETED")), "MM/dd/yyyy hh:mm tt")
                        Else
                            newRow.Item("DATE_COMPLETED") = ""
                        End If

                        If (Not IsDBNull(dtr.Item("ORDINAL"))) Then
                            newRow.Item("ORDINAL") = dtr.Item("ORDINAL")
                        Else
                            ' A null ordinal shows as 0.
                            newRow.Item("ORDINAL") = 0
                        End If

                        ' Left as DBNull when the source is null, because the column is typed
                        ' DateTime.
                        If (Not IsDBNull(dtr.Item("PROCESS_DATE"))) Then
                            newRow.Item("PROCESS_DATE") = dtr.Item("PROCESS_DATE")
                        End If

                        m_PrcData.Rows.Add(newRow)
                    Next dtr
                End If
            End If

        Catch exError As Exception
            GridLoadedOk = False
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Try
                ' Bound in Finally so the grid always shows the table just built, even a partial
                ' one.
                grdProcesses.DataSource = m_PrcData
                grdProcesses.RefreshDataSource()
            Catch exError As Exception
                Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Try

        Return GridLoadedOk
    End Function

    ''' <summary>
    ''' Public so the host can show its version; a blank or Nothing value clears the caption.
    ''' </summary>
    Public Sub SetVersion(ByVal version As String)
        If (version Is Nothing) Then version = ""
        If (version.Trim <> "") Then
            siVersion.Caption = "Version: " & version
        Else
            siVersion.Caption = ""
        End If
    End Sub

    ''' <summary>
    ''' Every web-service call in this form goes through this check first, passing the proxy, URL
    ''' and clamped timeout.
    ''' </summary>
    Private Function ValidateWebServices() As Boolean
        Return Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)
    End Function

    ''' <summary>
    ''' Makes two web-service calls: the first turns the role name into an ID, parsed with
    ''' m_AppSeparator; the second asks whether m_CurrentUserId is in that role. Each call is given
    ''' the GenCert value for its method name. It returns False when the web service fails
    ''' validation or when any call throws.
    ''' </summary>
    Private Function IsUserInRole(ByVal RoleName As String) As Boolean
        Dim RoleId As NorteVo.Parsers.GetObjectId
        Dim response As Boolean = False
        Dim strResponse As String = ""

        Try
            If (ValidateWebServices()) Then
                'get the role id from the role name
                strResponse = ws.GetRoleId(RoleName, NorteVo.Globals.GenCert("GetRoleId"))
                RoleId = New NorteVo.Parsers.GetObjectId(strResponse, m_AppSeparator)

                'get whether or not this user is in the given role
                strResponse = ws.IsUserInRole(m_CurrentUserId, RoleId.ID, NorteVo.Globals.GenCert("IsUserInRole"))
                If strResponse Is Nothing Then strResponse = ""

                ' The test is a case-insensitive substring match, so "True" or "true" inside a
                ' larger response both count, and "False" does not.
                If InStr(strResponse.ToUpper, "TRUE") > 0 Then
                    response = True
                End If
            End If
        Catch ex As Exception

        End Try

        Return response
    End Function

    ''' <summary>
    ''' Resets the connection state, fetches the connection string, database type and date format
    ''' from the web service, and connects through a new DBInstance. It sets the status caption,
    ''' then hides the delete and override links for users in the matching hide roles unless they
    ''' are system administrators. It returns m_IsConnected, which stays False when the web service
    ''' fails validation or anything throws.
    ''' </summary>
    Private Function ValidateNorteNixDatabaseConnection() As Boolean
        Dim strMsg As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            'First - Check the web server for our connection
            m_IsConnected = False

            'Check if already connected and disconnect if so
            CloseDatabase()

            If (ValidateWebServices()) Then
                m_DBConnString = ws.GetSystemSetting("NorteNixConnectString", NorteVo.Globals.GenCert("GetSystemSetting"))
                m_DBType = ws.GetSystemSetting("NorteNixDatabaseType", NorteVo.Globals.GenCert("GetSystemSetting"))
                ' Must be fetched before any load runs, because prepForSQL and every cutoff
                ' literal format dates with it.
                m_DBDateFormat = ws.GetSystemSetting("NorteNixDBDateFormat", NorteVo.Globals.GenCert("GetSystemSetting"))

                'connect to the customer's NorteNix database
                dbi = New BrasaZa.DatabaseClasses.DBInstance(m_DBConnString, GetNorteNixDBType(m_DBType))
                db = dbi.Connect

                ' The result comes from dbi.IsConnected, not from whether Connect returned an
                ' object.
                If (Not dbi.IsConnected) Then
                    m_IsConnected = False
                    siDbConnectionStatus.Caption = NOT_CONNECTED_TEXT
                Else
                    m_IsConnected = True
                    siDbConnectionStatus.Caption = CONNECTED_TEXT
                End If

                'hide utility options if this user can't see them
                Try
                    ' The links are only ever hidden here, never shown again, so a later reconnect
                    ' does not restore them.
                    If (IsUserInRole("VMI_HIDE_DELETE") = True) Then
                        If (m_IsSysAdmin <> True) Then
                            nbDeleteLoads.Visible = False
                        End If
                    End If

                    If (IsUserInRole("VMI_HIDE_OVERRIDEANDSEND") = True) Then
                        If (m_IsSysAdmin <> True) Then
                            nbIgnoreAndSend.Visible = False
                        End If
                    End If
                Catch ex As Exception

                End Try

            End If

        Catch exError As Exception
            Me.Cursor = Cursors.Default
            m_IsConnected = False
            Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return m_IsConnected
    End Function

    ''' <summary>
    ''' Closes and disposes the connection from Connect, then closes the DBInstance, and sets both
    ''' fields to Nothing. A second call finds both Nothing and does nothing.
    ''' </summary>
    Private Sub CloseDatabase()
        If db Is Nothing = False Then
            db.Close()
            db.Dispose()
            db = Nothing
        End If

        If dbi Is Nothing = False Then
            dbi.Close()
            dbi = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Maps the type setting to a connection type case-insensitively: "mssql" gives MSSQL, and any
    ''' unlisted value, such as "Sybase", gives Internal. A Nothing argument throws at ToUpper, and
    ''' ValidateNorteNixDatabaseConnection catches and reports that.
    ''' </summary>
    Friend Shared Function GetNorteNixDBType(ByVal dbTypeString As String) As DBInstance.DatabaseClasses.ConnectionTypes
        Dim retVal As DBInstance.DatabaseClasses.ConnectionTypes = DBInstance.DatabaseClasses.ConnectionTypes.Internal
        Dim strNorteNixDBType As String = dbTypeString.ToUpper()

        If strNorteNixDBType = "INTERNAL" Then
            retVal = DBInstance.DatabaseClasses.ConnectionTypes.Internal
        ElseIf strNorteNixDBType = "MSSQL" Then
            retVal = DBInstance.DatabaseClasses.ConnectionTypes.MSSQL
        ElseIf strNorteNixDBType = "ORACLE" Then
            retVal = DBInstance.DatabaseClasses.ConnectionTypes.Oracle
        ElseIf strNorteNixDBType = "OLEDB" Then
            retVal = DBInstance.DatabaseClasses.ConnectionTypes.OLEDB
        ElseIf strNorteNixDBType = "ODBC" Then
            retVal = DBInstance.DatabaseClasses.ConnectionTypes.ODBC
        ElseIf strNorteNixDBType = "MYSQL" Then
            retVal = DBInstance.DatabaseClasses.ConnectionTypes.MySQL
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Highlights "No" cells in the validity column in bold red. This relies on LoadSummaryGrid
    ''' writing exactly "Yes" or "No" there.
    ''' </summary>
    Private Sub GridView1_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvSummary.CustomDrawCell
        If (e.Column.FieldName = "IS_VALID_TO_PROCESS") Then
            If (e.CellValue = "No") Then
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                e.Appearance.ForeColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the focused summary row and picks the detail display type from
    ''' VMI_DETAIL_DISPLAY_TYPE: "INVALID" (after trim and upper-casing) gives Invalid, and anything
    ''' else, including a missing parameter that comes back as "", gives All. It then raises
    ''' ShowVMIConsoleDetails for the host to handle.
    ''' </summary>
    Private Sub grd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.DoubleClick
        Dim strCustomer As String = ""
        Dim dtProcessDate As Date = New Date(1990, 1, 1)
        Dim strDetailDisplay As String = ""
        Dim VMIDisplayType As VMIConsoleDetails.DisplayTypes

        Try
            strCustomer = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "CUSTOMER_ID")
            dtProcessDate = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "PROCESS_DATE")
            ' A row without a customer raises no event.
            If (strCustomer IsNot Nothing) Then
                strDetailDisplay = GetVMIParameterValue("VMI_DETAIL_DISPLAY_TYPE")
                If (strDetailDisplay Is Nothing) Then strDetailDisplay = "ALL"
                strDetailDisplay = strDetailDisplay.Trim.ToUpper

                Select Case strDetailDisplay
                    Case "INVALID"
                        VMIDisplayType = VMIConsoleDetails.DisplayTypes.Invalid
                    Case "ALL"
                        VMIDisplayType = VMIConsoleDetails.DisplayTypes.All
                    Case Else
                        VMIDisplayType = VMIConsoleDetails.DisplayTypes.All
                End Select

                RaiseEvent ShowVMIConsoleDetails(strCustomer, dtProcessDate, VMIDisplayType)
            End If
        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Calls DoEvents so the caption repaints during long synchronous work. That call also lets
    ''' queued clicks and ticks run in between, which is why the refresh paths check
    ''' m_InRefreshTimer.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String)
        If (msg Is Nothing) Then msg = ""
        If (msg.Trim <> "") Then
            siStatus.Caption = msg
        Else
            siStatus.Caption = ""
        End If
        Application.DoEvents()
    End Sub

#End Region

#Region " Nav Pane "

    ''' <summary>
    ''' Full reload. It remembers the selected customer, refills the combo (which resets the
    ''' selection), restores the selection, reloads the summary and process grids, and reapplies the
    ''' filter. If a timer tick is running, it leaves after the summary reload, skipping the process
    ''' grid and the filter. The Finally block still clears m_IsLoadingForm.
    ''' </summary>
    Private Sub nbRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbRefresh.LinkClicked
        Dim CustomerName As String = ""

        Try
            ' Keeps cboCustomers_SelectedIndexChanged from filtering while the combo is being
            ' cleared and refilled.
            m_IsLoadingForm = True

            CustomerName = cboCustomers.EditValue
            ' Nothing or blank means no filter, matching how FilterGridOnCustomer reads the combo.
            If (CustomerName Is Nothing) Then CustomerName = ALL_CUSTOMERS_TEXT
            If (CustomerName.Trim = "") Then CustomerName = ALL_CUSTOMERS_TEXT

            LoadCombos()
            ' Puts back the selection that LoadCombos replaced with the all-customers item.
            cboCustomers.EditValue = CustomerName

            LoadSummaryGrid()

            'refresh the grid
            If (m_InRefreshTimer) Then Exit Sub
            If (LoadProcessGrid()) Then

                'enable the timer
                PrcRefreshTimer.Enabled = True
            End If

            FilterGridOnCustomer()
        Catch exError As Exception
            Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IsLoadingForm = False
        End Try
    End Sub

    ''' <summary>
    ''' Like nbRefresh_LinkClicked, but reloads only the combo and the process grid; the summary
    ''' grid keeps its current data.
    ''' </summary>
    Private Sub llRefresh_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRefresh.LinkClicked
        Dim CustomerName As String = ""

        Try
            m_IsLoadingForm = True

            CustomerName = cboCustomers.EditValue
            If (CustomerName Is Nothing) Then CustomerName = ALL_CUSTOMERS_TEXT
            If (CustomerName.Trim = "") Then CustomerName = ALL_CUSTOMERS_TEXT

            LoadCombos()
            cboCustomers.EditValue = CustomerName

            ''refresh the grid
            If (m_InRefreshTimer) Then Exit Sub
            If (LoadProcessGrid()) Then

                'enable the timer
                PrcRefreshTimer.Enabled = True
            End If

            FilterGridOnCustomer()

        Catch exError As Exception
            Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IsLoadingForm = False
        End Try
    End Sub

    ''' <summary>
    ''' Asks which grid to use, then previews it; passing True always opens a preview instead of
    ''' printing directly. Closing the chooser without a matching selection does nothing.
    ''' </summary>
    Private Sub nbPrint_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbPrint.LinkClicked
        Dim frm As New SummaryOrQueueGrid
        frm.ShowDialog()
        Select Case frm.Selection
            Case SummaryOrQueueGrid.SummaryOrQueueOptions.Summary
                PrintSummary(True)
            Case SummaryOrQueueGrid.SummaryOrQueueOptions.Queue
                PrintQueue(True)
        End Select
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Asks which grid to export, then runs the matching file export; any other selection does
    ''' nothing.
    ''' </summary>
    Private Sub nbExportToExcel_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbExportToExcel.LinkClicked
        Dim frm As New SummaryOrQueueGrid
        frm.ShowDialog()
        Select Case frm.Selection
            Case SummaryOrQueueGrid.SummaryOrQueueOptions.Summary
                ExportSummary()
            Case SummaryOrQueueGrid.SummaryOrQueueOptions.Queue
                ExportQueue()
        End Select
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Wraps grd in a print link, renders it, then either shows a preview or prints directly.
    ''' Nothing is shown when printing is unavailable. Errors appear in a message box.
    ''' </summary>
    Public Sub PrintSummary(ByVal Preview As Boolean)
        Dim printLink As DevExpress.XtraPrinting.PrintableComponentLink
        Dim ps As DevExpress.XtraPrinting.PrintingSystem

        Try
            ps = New DevExpress.XtraPrinting.PrintingSystem
            printLink = New DevExpress.XtraPrinting.PrintableComponentLink
            printLink.PrintingSystem = ps
            printLink.Component = Me.grd
            printLink.CreateDocument()

            If Preview = True Then
                If Me.grd.IsPrintingAvailable = True Then
                    printLink.ShowPreview()
                End If
            Else
                If Me.grd.IsPrintingAvailable = True Then
                    ps.Print()
                End If
            End If

        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as PrintSummary, with grdProcesses as the printed component.
    ''' </summary>
    Public Sub PrintQueue(ByVal Preview As Boolean)
        Dim printLink As DevExpress.XtraPrinting.PrintableComponentLink
        Dim ps As DevExpress.XtraPrinting.PrintingSystem

        Try
            ps = New DevExpress.XtraPrinting.PrintingSystem
            printLink = New DevExpress.XtraPrinting.PrintableComponentLink
            printLink.PrintingSystem = ps
            printLink.Component = Me.grdProcesses
            printLink.CreateDocument()

            If Preview = True Then
                If Me.grd.IsPrintingAvailable = True Then
                    printLink.ShowPreview()
                End If
            Else
                If Me.grd.IsPrintingAvailable = True Then
                    ps.Print()
                End If
            End If

        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Asks for a file name and writes the summary grid as .xls or .xlsx based on the extension,
    ''' case-insensitively. Any other extension, or none, writes nothing and shows no message,
    ''' because bSuccess stays False. After a write it offers to open the file through RSIProcess
    ''' without waiting; errors while opening are ignored.
    ''' </summary>
    Private Sub ExportSummary()
        Dim sError As String, sFilter As String = "", sFileName As String = "", sExtension As String = "", sNewLine As String
        Dim bSuccess As Boolean = False
        Dim oSFD As New SaveFileDialog, oProcess As NorteVo.IxviVio.RSIProcess

        sNewLine = vbCrLf

        sFilter = "XLS Files (*.xls)|*.xls|XLSX Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        Try
            oSFD.Filter = sFilter
            oSFD.FilterIndex = 1
            oSFD.RestoreDirectory = True

            If oSFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()

                sFileName = oSFD.FileName
                If (sFileName Is Nothing) Then sFileName = ""
                If (sFileName.Trim <> "") Then
                    sExtension = System.IO.Path.GetExtension(sFileName)
                    ' GetExtension returns "" when the name has no extension, so "report" matches
                    ' neither case and nothing is exported.
                    If (sExtension Is Nothing) Then sExtension = ".XLS"
                    sExtension = sExtension.ToUpper
                    Select Case sExtension
                        Case ".XLS", "XLS"
                            grd.ExportToXls(sFileName)
                            bSuccess = True
                        Case ".XLSX", "XLSX"
                            grd.ExportToXlsx(sFileName)
                            bSuccess = True
                    End Select
                End If
            End If

            ' Lets the dialog finish repainting before the completion prompt.
            Application.DoEvents()

            If bSuccess = True Then
                If NorteVo.Globals.bsMessageBox("Export has completed!" & sNewLine & sNewLine & "Would you like to open the file?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Export") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    Try
                        oProcess = New NorteVo.IxviVio.RSIProcess(sFileName, "")
                        oProcess.RunNoWait()
                        oProcess = Nothing
                    Catch ex As Exception
                        'Do Nothing
                    End Try
                End If
            End If
        Catch ex As Exception
            sError = BrasaZa.Globals.ProcessException(ex, "Export Data")
            Call NorteVo.Globals.bsMessageBox(sError, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ExportSummary, exporting grdProcesses instead of grd.
    ''' </summary>
    Private Sub ExportQueue()
        Dim sError As String, sFilter As String = "", sFileName As String = "", sExtension As String = "", sNewLine As String
        Dim bSuccess As Boolean = False
        Dim oSFD As New SaveFileDialog, oProcess As NorteVo.IxviVio.RSIProcess

        sNewLine = vbCrLf

        sFilter = "XLS Files (*.xls)|*.xls|XLSX Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        Try
            oSFD.Filter = sFilter
            oSFD.FilterIndex = 1
            oSFD.RestoreDirectory = True

            If oSFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()

                sFileName = oSFD.FileName
                If (sFileName Is Nothing) Then sFileName = ""
                If (sFileName.Trim <> "") Then
                    sExtension = System.IO.Path.GetExtension(sFileName)
                    If (sExtension Is Nothing) Then sExtension = ".XLS"
                    sExtension = sExtension.ToUpper
                    Select Case sExtension
                        Case ".XLS", "XLS"
                            grdProcesses.ExportToXls(sFileName)
                            bSuccess = True
                        Case ".XLSX", "XLSX"
                            grdProcesses.ExportToXlsx(sFileName)
                            bSuccess = True
                    End Select
                End If
            End If

            Application.DoEvents()

            If bSuccess = True Then
                If NorteVo.Globals.bsMessageBox("Export has completed!" & sNewLine & sNewLine & "Would you like to open the file?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Export") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    Try
                        oProcess = New NorteVo.IxviVio.RSIProcess(sFileName, "")
                        oProcess.RunNoWait()
                        oProcess = Nothing
                    Catch ex As Exception
                        'Do Nothing
                    End Try
                End If
            End If
        Catch ex As Exception
            sError = BrasaZa.Globals.ProcessException(ex, "Export Data")
            Call NorteVo.Globals.bsMessageBox(sError, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The gradient spans the panel's size, so it is repainted once a resize ends.
    ''' </summary>
    Private Sub VMIConsoleMain_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        pnlVMIProcessHeader.Invalidate()
    End Sub

    ''' <summary>
    ''' Paints the queue header as a vertical white-to-steel-blue gradient with a flat border and
    ''' bold title text. It does nothing while m_IsLoadingForm is set. The font and brushes are
    ''' created on each paint and disposed in Finally; the Graphics object belongs to the event and
    ''' is not disposed.
    ''' </summary>
    Private Sub pnlVMIProcessHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlVMIProcessHeader.Paint
        If m_IsLoadingForm = True Then Exit Sub

        Dim g As Graphics = Nothing
        Dim headerFont As Font = Nothing
        Dim sb As Brush = Nothing
        Dim lgb As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
        Dim rect As New Rectangle
        Dim r As Rectangle = Nothing

        Try
            g = e.Graphics
            rect = New Rectangle(0, 0, pnlVMIProcessHeader.Width, pnlVMIProcessHeader.Height)
            headerFont = New Font(pnlVMIProcessHeader.Font, FontStyle.Bold)
            sb = New SolidBrush(Color.Black)
            lgb = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.White, Color.SteelBlue, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(lgb, rect)
            ControlPaint.DrawBorder3D(g, rect, Border3DStyle.Flat)
            g.DrawString("VMI Process Queue", headerFont, sb, 5, 5)
        Catch ex As Exception

        Finally
            If headerFont IsNot Nothing Then
                headerFont.Dispose()
                headerFont = Nothing
            End If

            If sb IsNot Nothing Then
                sb.Dispose()
                sb = Nothing
            End If

            If lgb IsNot Nothing Then
                lgb.Dispose()
                lgb = Nothing
            End If

            r = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Styles status cells case-insensitively: Running is bold white on a blue gradient, Queued
    ''' bold green, Completed regular dark gray, Cancelled bold black, Stopped bold red, and Aborted
    ''' bold yellow on a coral-to-red gradient. Any other status keeps the default look.
    ''' LoadProcessGrid stores "" instead of null, so the cast to String never sees DBNull.
    ''' </summary>
    Private Sub gvProcess_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvProcess.CustomDrawCell
        If (e.Column.FieldName.ToUpper = "STATUS") Then
            If (e.CellValue IsNot Nothing) Then
                If (CType(e.CellValue, String).ToUpper = "RUNNING") Then
                    e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                    e.Appearance.ForeColor = Color.White
                    e.Appearance.BackColor = Color.LightBlue
                    e.Appearance.BackColor2 = Color.DarkBlue
                    e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                End If

                If (CType(e.CellValue, String).ToUpper = "QUEUED") Then
                    e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                    e.Appearance.ForeColor = Color.Green
                    e.Appearance.BackColor = Color.White
                    e.Appearance.BackColor2 = Color.White
                    e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                End If

                If (CType(e.CellValue, String).ToUpper = "COMPLETED") Then
                    e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Regular)
                    e.Appearance.ForeColor = Color.DarkGray
                End If

                If (CType(e.CellValue, String).ToUpper = "CANCELLED") Then
                    e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                    e.Appearance.ForeColor = Color.Black
                End If

                If (CType(e.CellValue, String).ToUpper = "STOPPED") Then
                    e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                    e.Appearance.ForeColor = Color.Red
                End If

                If (CType(e.CellValue, String).ToUpper = "ABORTED") Then
                    e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
                    e.Appearance.ForeColor = Color.Yellow

                    e.Appearance.BackColor = Color.Coral
                    e.Appearance.BackColor2 = Color.Red
                    e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues a reprocess for the focused summary row, then reloads the queue grid through
    ''' llRefresh_Click. A blank customer does nothing.
    ''' </summary>
    Private Sub mnuReprocessThisCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReprocessThisCustomer.Click
        Dim CustomerName As String = ""
        Dim ProcessDate As Date

        Try
            CustomerName = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "CUSTOMER_ID")
            If (CustomerName Is Nothing) Then CustomerName = ""
            ProcessDate = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "PROCESS_DATE")
            ' A default Date value is replaced by the current time so the queued request gets a
            ' usable process date.
            If (ProcessDate = Nothing) Then ProcessDate = Now

            If (CustomerName.Trim <> "") Then
                ReprocessCustomer(CustomerName, ProcessDate)
                llRefresh_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Queues one reprocess request after two checks. It refuses when the customer has an earlier
    ''' process date not yet sent, and when a Queued request already exists for the same customer
    ''' and date. Otherwise it inserts a Queued row whose ordinal is one above the table's current
    ''' maximum. The trace log is cleared first and then records the settings, the SQL and the
    ''' result. If a check query returns no table, that check passes.
    ''' </summary>
    Private Sub ReprocessCustomer(ByVal CustomerName As String, ByVal ProcessDate As Date)
        Dim strErr As String = "", strSQL As String = ""
        Dim strProcessDate As String = ""
        Dim dtr As DataRow = Nothing
        Dim dt As DataTable = Nothing
        Dim strNewLine As String = vbCrLf
        Dim blnAlreadyIssued As Boolean = False

        Dim NextOrdinal As Integer = 1
        Dim CurrentDate As String = ""

        Dim cnt As Integer = 0

        Try
            ' Clears the log so it holds only this attempt's entries.
            BrasaZa.Globals.DeleteTraceLog("VMIReprocessCustomer.log")
            Me.Cursor = Cursors.WaitCursor

            If (m_IsConnected) Then
                ''check that this customer has no previous day data that has not been processed yet
                strSQL = "SELECT * FROM VMI_SUMMARY WHERE CUSTOMER_ID = " & prepForSQL(CustomerName) & " AND PROCESS_DATE < " & prepForSQL(ProcessDate) & " AND SENT_TO_VMI IS NULL"
                dt = dbi.RunQuery(strSQL, 240, strErr)
                If (Not (dt Is Nothing)) Then
                    If (dt.Rows.Count > 0) Then
                        blnAlreadyIssued = True
                        Me.Cursor = Cursors.Default
                        Call NorteVo.Globals.bsMessageBox("Unable to reprocess this customer at this time." & strNewLine & strNewLine & "Reason: There is data for a previous day that has not been processed yet.", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        Exit Sub
                    End If
                End If

                ''check that this customer has not already been queued
                strSQL = "SELECT * FROM VMI_QUEUE_PROCESS WHERE CUSTOMER_ID = " & prepForSQL(CustomerName) & " AND PROCESS_DATE = " & prepForSQL(ProcessDate) & " AND STATUS = 'Queued'"
                dt = dbi.RunQuery(strSQL, 240, strErr)
                If (Not (dt Is Nothing)) Then
                    If (dt.Rows.Count > 0) Then
                        blnAlreadyIssued = True
                        Me.Cursor = Cursors.Default
                        Call NorteVo.Globals.bsMessageBox(CustomerName & " has already been submitted to reprocess and is currently in the queue for " & prepForSQL(ProcessDate), NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Submitted")
                        Exit Sub
                    End If
                End If

                strSQL = "SELECT MAX(ORDINAL) FROM VMI_QUEUE_PROCESS"
                dt = dbi.RunQuery(strSQL, 240, strErr)
                If (Not (dt Is Nothing)) Then
                    If (dt.Rows.Count > 0) Then
                        If (Not IsDBNull(dt.Rows(0).Item(0))) Then
                            ' For example, a maximum of 41 gives 42. An empty table or a null
                            ' maximum leaves the starting value of 1.
                            NextOrdinal = dt.Rows(0).Item(0)
                            NextOrdinal += 1
                        End If
                    End If
                End If

                ' CurrentDate is only written to the trace log; the INSERT builds its own date
                ' literals.
                CurrentDate = Format(ProcessDate, m_DBDateFormat)
                If (CurrentDate IsNot Nothing) Then
                    CurrentDate = CurrentDate.ToUpper
                Else
                    CurrentDate = Format(Now, m_DBDateFormat)
                    'log to the trace log
                    BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "Invalid Process Date (Nothing), defaulting to today: " & CurrentDate)
                End If

                strSQL = ""
                ' The columns listed must line up one-to-one with the values appended below.
                strSQL &= "INSERT INTO VMI_QUEUE_PROCESS(CUSTOMER_ID, SUBMITTED_BY, DATE_SUBMITTED, PARAM_NAME1, PARAM_VALUE1, PARAM_NAME2, PARAM_VALUE2, STATUS, DATE_COMPLETED, ORDINAL, PROCESS_DATE) VALUES ("
                strSQL &= prepForSQL(If(CustomerName, "")) & ", "
                strSQL &= prepForSQL(If(m_CurrentUserName, "")) & ", "
                ' The setting is compared verbatim, so only upper-case ORACLE, MSSQL or MYSQL uses
                ' the server clock for DATE_SUBMITTED. Any other value, including lower case,
                ' inserts the client's current time formatted with m_DBDateFormat.
                If (m_DBType = "ORACLE") Then
                    strSQL &= "SYSDATE, "
                ElseIf (m_DBType = "MSSQL") Then
                    strSQL &= "GETDATE(), "
                ElseIf (m_DBType = "MYSQL") Then
                    strSQL &= "NOW(), "
                Else
                    strSQL &= "'" & Format(Now, m_DBDateFormat) & "', "
                End If
                ' The request carries two name/value pairs: RetailerId with the customer, and
                ' ProcessDate with the date literal upper-cased. The PROCESS_DATE column gets the
                ' same literal without upper-casing.
                strSQL &= "'RetailerId', "
                strSQL &= "" & prepForSQL(CustomerName) & ", "
                strSQL &= "'ProcessDate', "
                strSQL &= "" & prepForSQL(ProcessDate).ToUpper & ", "
                strSQL &= "'Queued', "
                ' DATE_COMPLETED starts null; LoadProcessGrid shows that as "".
                strSQL &= "NULL, "
                strSQL &= "" & NextOrdinal.ToString & ", "
                strSQL &= prepForSQL(ProcessDate)
                strSQL &= ")"

                'log to the trace log
                BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "DBType = " & m_DBType)
                BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "DBDateFormat = " & m_DBDateFormat)
                BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "Formatted Process Date = " & CurrentDate)
                BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", strSQL)

                ' Writes go through db with a fixed 30-second timeout, not m_Timeout; the error
                ' text is checked in strErr afterwards.
                cnt = dbi.RunNonQuery(db, strSQL, 30, strErr)

                BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "Rows Affected = " & cnt.ToString)

                If strErr Is Nothing Then strErr = ""
                If strErr.Trim <> "" Then
                    Me.Cursor = Cursors.Default
                    Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Errors")

                    'log to the trace log
                    BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "ERROR: " & strErr)
                Else
                    Me.Cursor = Cursors.Default
                    Call NorteVo.Globals.bsMessageBox(CustomerName & " has been submitted to the server for reprocessing!", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Submitted")

                    'log to the trace log
                    BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", CustomerName & " has been submitted to the server for reprocessing!")
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")

            'log to the trace log
            BrasaZa.Globals.TraceLog("VMIReprocessCustomer.log", "EXCEPTION: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the focused queue row only when its status is Queued (case-insensitive). The UPDATE
    ''' matches customer, original submitter and ordinal, sets the status to Cancelled and writes
    ''' the current user into SUBMITTED_BY. Exit Sub inside the Try still runs the Finally block, so
    ''' the queue grid is reloaded in every case, including after the status check refuses.
    ''' </summary>
    Private Sub mnuCancelFromQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancelFromQueue.Click
        Dim CustomerName As String = ""
        Dim strSQL As String = ""
        Dim strSubmittedBy As String = ""
        Dim intOrdinal As Integer = 0
        Dim intRowsAffected As Integer = 0
        Dim strErr As String = ""
        Dim Status As String = ""

        Try
            CustomerName = gvProcess.GetRowCellValue(gvProcess.FocusedRowHandle, "CUSTOMER_ID")
            strSubmittedBy = gvProcess.GetRowCellValue(gvProcess.FocusedRowHandle, "SUBMITTED_BY")
            ' Comes from the Integer ORDINAL column, which holds 0 when the source was null.
            intOrdinal = gvProcess.GetRowCellValue(gvProcess.FocusedRowHandle, "ORDINAL")

            'get the status
            Status = gvProcess.GetRowCellValue(gvProcess.FocusedRowHandle, "STATUS")
            If (Status Is Nothing) Then Status = ""
            If (Status.ToUpper <> "QUEUED") Then
                Call NorteVo.Globals.bsMessageBox("You can only cancel requests that are currently in a ""Queued"" state", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            strSQL = ""
            ' SUBMITTED_BY is overwritten in the same statement that matches on the old value, so
            ' the cancelled row afterwards names the user who cancelled it.
            strSQL &= "UPDATE VMI_QUEUE_PROCESS SET STATUS = 'Cancelled', SUBMITTED_BY = " & prepForSQL(If(m_CurrentUserName, "")) & " "
            strSQL &= "WHERE "
            strSQL &= "CUSTOMER_ID = " & prepForSQL(If(CustomerName, "")) & " AND "
            strSQL &= "SUBMITTED_BY = " & prepForSQL(If(strSubmittedBy, "")) & " AND "
            strSQL &= "ORDINAL = " & intOrdinal.ToString

            If (m_IsConnected) Then
                intRowsAffected = dbi.RunNonQuery(db, strSQL, m_Timeout, strErr)
                If (strErr Is Nothing) Then strErr = ""
                If (strErr.Trim <> "") Then
                    Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
            Else
                ' The UPDATE is built before this check, but it is only run when connected.
                Call NorteVo.Globals.bsMessageBox("Unable to cancel queue request. Not connected to the database", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If

        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            llRefresh_Click(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the remove-loads dialog modally and hands it this form's DBInstance, which is Nothing
    ''' when never connected. The grids are not reloaded when it closes.
    ''' </summary>
    Private Sub nbDeleteLoads_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbDeleteLoads.LinkClicked
        Dim frm As VMIRemoveLoads
        'remove all of the data for the given process date
        Try
            frm = New VMIRemoveLoads(dbi)
            frm.ShowDialog()
        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            frm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Forces a send for the focused summary row. After the earlier-unsent-data check and a
    ''' confirmation, four UPDATEs run in order: details of invalid headers set to Ignore, details
    ''' of valid headers to New, invalid headers to Ignore, and valid headers to New. An error sets
    ''' blnAlreadyIssued, which skips every later step and the reprocess request. No transaction is
    ''' used, so steps already run stay applied.
    ''' </summary>
    Private Sub nbOverrideAndSend_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbIgnoreAndSend.LinkClicked
        Dim RowHandle As Integer
        Dim strCustomer As String = ""
        Dim dt As DataTable = Nothing
        Dim ProcessDate As Date
        Dim blnAlreadyIssued As Boolean = False
        Dim strErr As String = ""
        Dim strSQL As String = ""
        Dim cnt As Integer = 0
        Dim strMsg As String = ""
        Dim strNewLine As String = vbCrLf

        Try
            Try
                RowHandle = gvSummary.FocusedRowHandle
                strCustomer = gvSummary.GetRowCellValue(RowHandle, "CUSTOMER_ID")
                ' This date goes through prepForSQL in the check, but the UPDATEs below quote
                ' Format(ProcessDate, m_DBDateFormat) directly, without upper-casing.
                ProcessDate = gvSummary.GetRowCellValue(RowHandle, "PROCESS_DATE")

                ' When not connected, the action does nothing and shows no message.
                If (m_IsConnected) Then
                    ''check that this customer has no previous day data that has not been processed yet
                    strSQL = "SELECT * FROM VMI_SUMMARY WHERE CUSTOMER_ID = " & prepForSQL(strCustomer) & " AND PROCESS_DATE < " & prepForSQL(ProcessDate) & " AND SENT_TO_VMI IS NULL"
                    dt = dbi.RunQuery(strSQL, 240, strErr)
                    If (Not (dt Is Nothing)) Then
                        If (dt.Rows.Count > 0) Then
                            Me.Cursor = Cursors.Default
                            Call NorteVo.Globals.bsMessageBox("Unable to Ignore and Send the data for " & strCustomer & " at this time." & strNewLine & strNewLine & "Reason: There is data for a previous day that has not been processed yet.", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            Exit Sub
                        End If
                    End If

                    strMsg = ""
                    strMsg &= "This process will force send the data for " & strCustomer & " - [" & Format(ProcessDate, m_DBDateFormat) & "] and send all of the ""valid"" data to the VMI system.  It will then submit a request to reprocess this customer to the process queue." & strNewLine
                    strMsg &= strNewLine
                    strMsg &= "Are you sure you want to do this?"

                    ' Only a Yes answer continues; No leaves every table untouched.
                    If NorteVo.Globals.bsMessageBox(strMsg, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Ignore and Send") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                        Me.Cursor = Cursors.WaitCursor

                        UpdateStatus("Beginning the process....")
                        System.Threading.Thread.Sleep(1000)

                        'update detail data
                        UpdateStatus("Updating Detail Data - Step 1 of 4")
                        strSQL = ""
                        ' A detail row is matched to its header on process date, customer and four
                        ' key columns. NVL replaces nulls with '000' on both sides so null keys
                        ' match each other, which means the statement needs a database that
                        ' provides NVL.
                        strSQL &= "UPDATE VMI_HOLD_DETAIL a"
                        strSQL &= "      SET a.PROCESS_ACTION = 'Ignore'"
                        strSQL &= "  WHERE a.REC_ID IN"
                        strSQL &= "  ("
                        strSQL &= "    SELECT x.REC_ID"
                        strSQL &= "    FROM vmi_hold_detail x, vmi_hold_header y"
                        strSQL &= "    WHERE"
                        strSQL &= "          ("
                        strSQL &= "             x.process_date = y.process_date"
                        strSQL &= "             and x.customer_id = y.customer_id"
                        strSQL &= "             and nvl(x.vmi_location, '000') = nvl(y.vmi_location, '000')"
                        strSQL &= "             and nvl(x.orig_duns, '000') = nvl(y.orig_duns, '000')"
                        strSQL &= "             and nvl(x.item_number, '000') = nvl(y.item_number, '000')"
                        strSQL &= "             and nvl(x.orig_gtin, '000') = nvl(y.orig_gtin, '000')"
                        strSQL &= "          )"
                        strSQL &= "      and (x.CUSTOMER_ID = " & prepForSQL(strCustomer) & " AND x.PROCESS_DATE = '" & Format(ProcessDate, m_DBDateFormat) & "')"
                        strSQL &= "      and (y.IS_VALID = 'N')"
                        strSQL &= "  )"
                        ' This first step always runs; its error sets the flag that blocks steps
                        ' two to four.
                        cnt = dbi.RunNonQuery(db, strSQL, m_Timeout, strErr)
                        If (strErr Is Nothing) Then strErr = ""
                        If (strErr.Trim <> "") Then
                            blnAlreadyIssued = True
                            Me.Cursor = Cursors.Default
                            Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        End If

                        UpdateStatus("Updating Detail Data - Step 2 of 4")
                        strSQL = ""
                        strSQL &= "UPDATE VMI_HOLD_DETAIL a"
                        strSQL &= "      SET a.PROCESS_ACTION = 'New'"
                        strSQL &= "  WHERE a.REC_ID IN"
                        strSQL &= "  ("
                        strSQL &= "    SELECT x.REC_ID"
                        strSQL &= "    FROM vmi_hold_detail x, vmi_hold_header y"
                        strSQL &= "    WHERE"
                        strSQL &= "          ("
                        strSQL &= "             x.process_date = y.process_date"
                        strSQL &= "             and x.customer_id = y.customer_id"
                        strSQL &= "             and nvl(x.vmi_location, '000') = nvl(y.vmi_location, '000')"
                        strSQL &= "             and nvl(x.orig_duns, '000') = nvl(y.orig_duns, '000')"
                        strSQL &= "             and nvl(x.item_number, '000') = nvl(y.item_number, '000')"
                        strSQL &= "             and nvl(x.orig_gtin, '000') = nvl(y.orig_gtin, '000')"
                        strSQL &= "          )"
                        strSQL &= "      and (x.CUSTOMER_ID = " & prepForSQL(strCustomer) & " AND x.PROCESS_DATE = '" & Format(ProcessDate, m_DBDateFormat) & "')"
                        strSQL &= "      and (y.IS_VALID = 'Y')"
                        strSQL &= "  )"
                        If (blnAlreadyIssued = False) Then
                            cnt = dbi.RunNonQuery(db, strSQL, m_Timeout, strErr)
                            If (strErr Is Nothing) Then strErr = ""
                            If (strErr.Trim <> "") Then
                                blnAlreadyIssued = True
                                Me.Cursor = Cursors.Default
                                Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If

                        'update header data
                        If (blnAlreadyIssued = False) Then
                            UpdateStatus("Updating Header Data - Step 3 of 4")
                            ' Header rows change only after both detail steps succeed, using the
                            ' same customer, date and IS_VALID split as the detail updates.
                            strSQL = "UPDATE VMI_HOLD_HEADER SET PROCESS_ACTION = 'Ignore' WHERE (CUSTOMER_ID = " & prepForSQL(strCustomer) & " AND PROCESS_DATE = '" & Format(ProcessDate, m_DBDateFormat) & "') AND (IS_VALID = 'N')"
                            cnt = dbi.RunNonQuery(db, strSQL, m_Timeout, strErr)
                            If (strErr Is Nothing) Then strErr = ""
                            If (strErr.Trim <> "") Then
                                blnAlreadyIssued = True
                                Me.Cursor = Cursors.Default
                                Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If

                        If (blnAlreadyIssued = False) Then
                            UpdateStatus("Updating Header Data - Step 4 of 4")
                            strSQL = "UPDATE VMI_HOLD_HEADER SET PROCESS_ACTION = 'New' WHERE (CUSTOMER_ID = " & prepForSQL(strCustomer) & " AND PROCESS_DATE = '" & Format(ProcessDate, m_DBDateFormat) & "') AND (IS_VALID = 'Y')"
                            cnt = dbi.RunNonQuery(db, strSQL, m_Timeout, strErr)
                            If (strErr Is Nothing) Then strErr = ""
                            If (strErr.Trim <> "") Then
                                blnAlreadyIssued = True
                                Me.Cursor = Cursors.Default
                                Call NorteVo.Globals.bsMessageBox(strErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If

                        'reissue
                        If (blnAlreadyIssued = False) Then
                            Me.Cursor = Cursors.Default
                            UpdateStatus("Requesting Reprocess...")
                            ' ReprocessCustomer runs its own checks and can still refuse, for
                            ' example when a Queued request already exists for that date. The
                            ' header and detail updates stay in place either way.
                            If (strCustomer.Trim <> "") Then
                                ReprocessCustomer(strCustomer, ProcessDate)
                                Application.DoEvents()
                                llRefresh_Click(Nothing, Nothing)
                            End If
                        End If
                    End If
                End If
            Catch exError As Exception
                Me.Cursor = Cursors.Default
                UpdateStatus("")
                Call NorteVo.Globals.bsMessageBox(exError.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End Try
        Finally
            Me.Cursor = Cursors.Default
            UpdateStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item/location analysis window, not modal, for the focused summary row, unless its
    ''' sent column is non-empty, in which case a message explains there is nothing to analyze.
    ''' Percent complete is passed as text, so 87 becomes "87%". The window gets the same
    ''' web-service and user settings this form was built with.
    ''' </summary>
    Private Sub mnuAnalyzeMissingData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAnalyzeMissingData.Click
        Dim frm As VMIItemLocMatchAnalysis
        Dim strCustomer As String = ""
        Dim dtProcessDate As Date
        Dim csta As Integer
        Dim strCSTA As String
        Dim strSentToVMI As String

        Try
            strCustomer = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "CUSTOMER_ID")
            dtProcessDate = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "PROCESS_DATE")
            csta = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "PCT_COMPLETE")
            If (Not IsDBNull(gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "IS_VALID_TO_PROCESS"))) Then
                strCSTA = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "IS_VALID_TO_PROCESS")
            Else
                strCSTA = "No"
            End If
            If (strCSTA Is Nothing) Then strCSTA = "No"

            If (Not IsDBNull(gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "SENT_TO_VMI"))) Then
                strSentToVMI = gvSummary.GetRowCellValue(gvSummary.FocusedRowHandle, "SENT_TO_VMI")
            Else
                strSentToVMI = ""
            End If
            If (strSentToVMI Is Nothing) Then strSentToVMI = ""

            ' SENT_TO_VMI is "" for unsent rows because LoadSummaryGrid writes "" for null.
            If strSentToVMI.Trim <> "" Then
                Call NorteVo.Globals.bsMessageBox("This data has already been sent to the VMI system [" & strSentToVMI & "]. There is nothing to look at, or analyze", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                Exit Sub
            Else
                frm = New VMIItemLocMatchAnalysis(strCustomer, dtProcessDate, csta.ToString & "%", m_WebServiceURL, m_Timeout, m_AppSeparator, m_CurrentUserId, m_CurrentUserName, m_IsSysAdmin)
                ' Adds the customer to the window title so several analysis windows can be told
                ' apart.
                frm.Text = frm.Text & " [" & strCustomer & "]"
                frm.Show()
            End If
        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cboCustomers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomers.SelectedIndexChanged
        ' Skipped while the combo is being refilled; the reload paths call FilterGridOnCustomer
        ' themselves once loading is done.
        If (m_IsLoadingForm) Then Exit Sub
        FilterGridOnCustomer()
    End Sub

    ''' <summary>
    ''' Applies the same customer filter to both grid views, using prepForSQL quoting: O'Neil gives
    ''' [CUSTOMER_ID] = 'O''Neil'. A blank selection, Nothing, or the all-customers text clears both
    ''' filters. On an error both filters are cleared so the grids are never left half-filtered.
    ''' </summary>
    Private Sub FilterGridOnCustomer()
        Dim CustomerName As String = ""

        Try
            CustomerName = cboCustomers.EditValue
            If (CustomerName Is Nothing) Then CustomerName = ALL_CUSTOMERS_TEXT
            If (CustomerName.Trim = "") Then CustomerName = ALL_CUSTOMERS_TEXT

            If (CustomerName.Trim <> ALL_CUSTOMERS_TEXT) Then
                gvSummary.ActiveFilterString = "[CUSTOMER_ID] = " & prepForSQL(CustomerName)
                gvProcess.ActiveFilterString = "[CUSTOMER_ID] = " & prepForSQL(CustomerName)
            Else
                'reset the filters
                gvSummary.ActiveFilterString = ""
                gvProcess.ActiveFilterString = ""
            End If
        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")

            Try
                'reset the filters
                gvSummary.ActiveFilterString = ""
                gvProcess.ActiveFilterString = ""
            Catch ex2 As Exception
                'do nothing
            End Try
        End Try
    End Sub

End Class
