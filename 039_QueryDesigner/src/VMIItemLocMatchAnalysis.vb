' Compares one customer's item/location setup rows against its hold records for a single process
' date and shows the result in three grids: pairs found, pairs missing, and the customer's full
' item/location list. On Load the form reads connection settings through the web service, opens
' the database and arms RefreshTimer. The timer tick then runs the three loaders in a fixed order,
' and each loader replaces its DataTable field and rebinds its grid. Filter changes and tab
' changes rebuild "Rows: shown of total" captions from the grid views and those tables. Export
' writes the tables to a workbook, and closing the form releases the database and the web service
' object.
Imports System.Data.Common
Imports BrasaZa
Imports NorteVo
Imports NorteVo.Globals
Imports NorteVo.IxviVio

''' <summary>
''' The constructor only stores values and fills labels. No database work happens until Load, and no
''' grid data appears until RefreshTimer first ticks.
''' </summary>
Public Class VMIItemLocMatchAnalysis

    Private m_WebServiceURL As String

    ''' <summary>
    ''' Timeout in seconds handed to ValidateWebServiceConnection. The constructor raises it to at
    ''' least 60.
    ''' </summary>
    Private m_Timeout As Integer
    Private m_AppSeparator As String


    Private ws As LanreVex.LanreVexWebServices

    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String

    Private m_IsSysAdmin As Boolean

    Private m_DBConnString As String
    Private m_DBType As String
    Private m_DBDateFormat As String

    ''' <summary>
    ''' Replaced on every call to ValidateNorteNixDatabaseConnection, after CloseDatabase has
    ''' released the previous instance.
    ''' </summary>
    Private dbi As DatabaseClasses.DBInstance
    Private db As DbConnection
    ''' <summary>
    ''' Gates all three loaders. While False, each loader leaves its table as Nothing and unbinds
    ''' its grid.
    ''' </summary>
    Private m_IsConnected As Boolean

    ''' <summary>
    ''' Each of these three tables is set to Nothing at the start of its loader, so a failed query
    ''' leaves an empty grid rather than stale rows. The row-count captions and ExportRawData read
    ''' them too.
    ''' </summary>
    Private m_MatchingDT As DataTable
    Private m_NotMatchingDT As DataTable
    Private m_FullItemLocListDT As DataTable

    ''' <summary>
    ''' True from construction until the Finally block of Load runs.
    ''' </summary>
    Private m_IsLoadingForm As Boolean
    Private m_Customer As String
    Private m_ProcessDate As DateTime
    ''' <summary>
    ''' Kept only as text for display, so no numeric parsing is done.
    ''' </summary>
    Private m_PercentComplete As String

    Private Const NOT_CONNECTED_TEXT As String = "Not Connected!"
    Private Const CONNECTED_TEXT As String = "Connected"

    ''' <summary>
    ''' Takes the display context (customer, date, percent) and the connection context (URL,
    ''' timeout, separator, user). Nothing here can fail on connection, because connecting is left
    ''' to Load.
    ''' </summary>
    Public Sub New(ByVal Customer As String, ByVal ProcessDate As DateTime, ByVal PercentComplete As String, ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer, ByVal AppSeparator As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal IsSysAdmin As Boolean)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        m_IsLoadingForm = True

        m_WebServiceURL = WebServiceURL
        m_Timeout = TimeoutInSeconds
        ' Example: a TimeoutInSeconds of 30 becomes 60, while 90 is kept as is.
        If m_Timeout < 60 Then m_Timeout = 60
        m_AppSeparator = AppSeparator

        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName

        m_IsSysAdmin = IsSysAdmin

        m_IsConnected = False
        ' The status starts as not connected and only changes once
        ' ValidateNorteNixDatabaseConnection succeeds.
        siDbConnectionStatus.Caption = NOT_CONNECTED_TEXT

        m_Customer = Customer
        lblCustomer.Text = Customer

        m_ProcessDate = ProcessDate
        ' The label always uses MM/dd/yyyy. The queries instead format the same date with
        ' m_DBDateFormat, which is read from the system settings.
        lblProcessDate.Text = Format(ProcessDate, "MM/dd/yyyy")

        m_PercentComplete = PercentComplete
        lblPercentComplete.Text = PercentComplete

    End Sub

    ''' <summary>
    ''' Shows the form and pumps messages before the blocking connect, so the "Connecting" text is
    ''' painted first.
    ''' </summary>
    Private Sub VMIItemLocMatchAnalysis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            UpdateStatus("Connecting... please wait")
            txtFullItemFilteredCount.Caption = ""
            Me.Show()
            Application.DoEvents()

            If ValidateNorteNixDatabaseConnection() Then

                UpdateStatus("")

                ' Grid loading is deferred to the timer tick, so it starts after Load has returned
                ' and the form is visible. If the connection fails, the timer stays off and the
                ' grids stay empty.
                RefreshTimer.Enabled = True

            End If

        Catch ex As Exception
            UpdateStatus("")
            bsMessageBox(ex.Message, , , "Error")
        Finally
            m_IsLoadingForm = False
        End Try
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so cleanup problems never stop the form from closing.
    ''' </summary>
    Private Sub VMIItemLocMatchAnalysis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            Me.Cursor = Cursors.WaitCursor
            siDbConnectionStatus.Caption = "Closing Connections..."
            Application.DoEvents()

            ' The database is released first, then the web service object is disposed and cleared.
            Me.CloseDatabase()

            If Not ws Is Nothing Then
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
    ''' Fills m_MatchingDT with active setup rows that also have at least one hold record for the
    ''' customer and process date. It binds the result to grdFound whether or not the query
    ''' succeeded.
    ''' </summary>
    Private Sub LoadMatchingGrid()

        Dim sql As String
        Dim sErr As String
        Dim pdate As String

        sql = ""
        pdate = ""
        sErr = ""

        Try

            Me.Cursor = Cursors.WaitCursor

            m_MatchingDT = Nothing

            If m_IsConnected Then

                ' The date is formatted with the database's own format string. Upper-casing
                ' matters only when that format produces letters, such as month abbreviations.
                pdate = Format(Me.m_ProcessDate, Me.m_DBDateFormat)
                pdate = pdate.ToUpper()

                sql = ""
                sql += "select a.customer_id as Customer, 'FOUND' As Indicator, a.item_number as ITEM_NUMBER, a.vmi_location as VMI_LOCATION, "
                sql += "b.active as ACTIVE, b.seasonal as SEASONAL "
                sql += "from VW_VMI_HOLD_DENORMALIZED a "
                sql += "     inner join vmi_item_org b "
                sql += "     on b.customer = a.customer_id and b.jmsitem = a.item_number and b.vmilocation = a.vmi_location "
                ' Single quotes are doubled so a customer value like A'B is sent as 'A''B' and
                ' stays one literal.
                sql += "where a.customer_id = '" & Replace(Me.m_Customer, "'", "''") & "' "
                sql += "  and a.process_date = '" & pdate & "' "
                sql += "  and b.active = 'Y' "
                ' The inner join repeats a setup row once per matching hold row. Grouping on every
                ' selected column collapses those repeats to one row per item/location.
                sql += "group by a.customer_id, a.item_number, a.vmi_location, b.active, b.seasonal "
                sql += "order by a.customer_id, a.item_number, a.vmi_location "

                ' Runs with a 240-second timeout. Failures come back as text in sErr, not as an
                ' exception, so sErr is checked below.
                m_MatchingDT = dbi.RunQuery(sql, 240, sErr)

                If sErr Is Nothing Then
                    sErr = ""
                End If
                If sErr.Trim() <> "" Then
                    Me.Cursor = Cursors.Default
                    bsMessageBox(sErr, , , "Error")
                End If

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , , "Error")
        Finally
            Try

                ' Runs even after an error. A Nothing table clears grdFound instead of leaving the
                ' previous result.
                grdFound.DataSource = m_MatchingDT
                grdFound.RefreshDataSource()

                ' When the table is Nothing, the count label is not rewritten and keeps its
                ' earlier text.
                If Not m_MatchingDT Is Nothing Then
                    If Not m_MatchingDT.Rows Is Nothing Then
                        UpdateMatchingRowCounts()
                    End If
                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            Finally
                Me.Cursor = Cursors.Default
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Fills m_NotMatchingDT with setup rows for the customer that have no hold record on the
    ''' process date. The result is bound to grdNotFound.
    ''' </summary>
    Private Sub LoadNotMatchingGrid()

        Dim sql As String
        Dim sErr As String
        Dim pdate As String

        sql = ""
        pdate = ""
        sErr = ""

        Try

            Me.Cursor = Cursors.WaitCursor

            m_NotMatchingDT = Nothing

            If m_IsConnected Then

                pdate = Format(Me.m_ProcessDate, Me.m_DBDateFormat)
                pdate = pdate.ToUpper()

                sql = ""
                sql += "select a.customer as Customer, 'MISSING' As Indicator, a.jmsitem as ITEM_NUMBER, a.vmilocation as VMI_LOCATION, "
                sql += "a.active as ACTIVE, a.seasonal as SEASONAL "
                sql += "from vmi_item_org a "
                ' The subquery reduces hold records to distinct customer/item/location triples for
                ' that customer and date, so each setup row joins to at most one of them.
                sql += "  left join (select x.customer_id, x.item_number, x.vmi_location "
                sql += "                  from VW_VMI_HOLD_DENORMALIZED x "
                sql += "                    where (x.customer_id = '" & Replace(m_Customer, "'", "''") & "' and x.PROCESS_DATE = '" & pdate & "') "
                sql += "                      group by x.customer_id, x.item_number, x.vmi_location) b "
                sql += "                      on b.customer_id = a.customer and b.item_number = a.jmsitem and b.vmi_location = a.vmilocation "
                ' This condition sits in the ON clause, not in WHERE. A setup row whose active
                ' value is not 'Y' therefore never joins, its b columns stay null, and it is
                ' listed here.
                sql += "                         and a.active = 'Y' "
                ' Null b columns after the left join mean no hold triple matched. Those are
                ' exactly the rows kept.
                sql += "where (a.customer = '" & Replace(Me.m_Customer, "'", "''") & "') and (b.item_number is null and b.vmi_location is null) "
                sql += "group by a.customer, a.jmsitem, a.vmilocation, a.active, a.seasonal "
                sql += "order by a.customer, a.jmsitem, a.vmilocation "

                m_NotMatchingDT = dbi.RunQuery(sql, 240, sErr)

                If sErr Is Nothing Then
                    sErr = ""
                End If
                If sErr.Trim() <> "" Then
                    Me.Cursor = Cursors.Default
                    bsMessageBox(sErr, , , "Error")
                End If

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , , "Error")
        Finally
            Try

                grdNotFound.DataSource = m_NotMatchingDT
                grdNotFound.RefreshDataSource()

                If Not m_NotMatchingDT Is Nothing Then
                    If Not m_NotMatchingDT.Rows Is Nothing Then
                        UpdateNotMatchingRowCounts()
                    End If
                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            Finally
                Me.Cursor = Cursors.Default
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Loads every column of the customer's item/location list. The column set is not fixed by this
    ''' code, so the grid view rebuilds its columns after binding.
    ''' </summary>
    Private Sub LoadFullList()

        Dim sql As String = ""
        Dim sErr As String = ""

        Try

            Me.Cursor = Cursors.WaitCursor

            m_FullItemLocListDT = Nothing

            If m_IsConnected Then

                sql = ""
                sql += "select * from vw_vmi_item_org_console where customer = '" & Replace(Me.m_Customer, "'", "''") & "'"

                m_FullItemLocListDT = dbi.RunQuery(sql, 240, sErr)

                If sErr Is Nothing Then
                    sErr = ""
                End If
                If sErr.Trim() <> "" Then
                    Me.Cursor = Cursors.Default
                    bsMessageBox(sErr, , , "Error")
                End If

            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , , "Error")
        Finally
            Try

                grdFullList.DataSource = m_FullItemLocListDT
                ' PopulateColumns makes the view's columns follow whatever the select * returned.
                ' Row-count text for this tab is set later, by the tab-change and filter-change
                ' handlers.
                gvFullList.PopulateColumns()


            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            Finally
                Me.Cursor = Cursors.Default
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Passes the web service field, URL and timeout on to the shared validation routine and
    ''' returns its result unchanged.
    ''' </summary>
    Private Function ValidateWebServices() As Boolean
        Return ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)
    End Function

    ''' <summary>
    ''' Rebuilds the database connection from scratch: it releases the old one and reads the
    ''' connection string, database type and date format as system settings. It then builds a new
    ''' DBInstance. The return value is False when the web service check fails, when Connect does
    ''' not connect, or when anything throws; only the exception case shows a message.
    ''' </summary>
    Private Function ValidateNorteNixDatabaseConnection() As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor
            m_IsConnected = False

            CloseDatabase()

            If ValidateWebServices() Then

                m_DBConnString = ws.GetSystemSetting("NorteNixConnectString", GenCert("GetSystemSetting"))
                m_DBType = ws.GetSystemSetting("NorteNixDatabaseType", GenCert("GetSystemSetting"))
                ' m_DBDateFormat is read here and is what the two comparison queries use to format
                ' m_ProcessDate.
                m_DBDateFormat = ws.GetSystemSetting("NorteNixDBDateFormat", GenCert("GetSystemSetting"))

                ' The type setting text is mapped to a connection type; an unrecognised value
                ' falls back to Internal.
                dbi = New DatabaseClasses.DBInstance(Me.m_DBConnString, Me.GetNorteNixDBType(Me.m_DBType))
                db = dbi.Connect()
                If dbi.IsConnected = False Then
                    m_IsConnected = False
                    siDbConnectionStatus.Caption = NOT_CONNECTED_TEXT
                Else
                    m_IsConnected = True
                    siDbConnectionStatus.Caption = CONNECTED_TEXT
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
    ''' Each field is checked for Nothing first, so this can be called before the first connect or
    ''' twice in a row.
    ''' </summary>
    Private Sub CloseDatabase()

        If Not (db Is Nothing) Then
            db.Close()
            db.Dispose()
            db = Nothing
        End If

        If Not (dbi Is Nothing) Then
            dbi.Close()
            dbi = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Matching ignores case, so "oracle" and "ORACLE" both map to ORACLE. Any other text keeps the
    ''' Internal default.
    ''' </summary>
    Private Function GetNorteNixDBType(ByVal dbTypeString As String) As DBInstance.DatabaseClasses.ConnectionTypes

        Dim p As DBInstance.DatabaseClasses.ConnectionTypes = DBInstance.DatabaseClasses.ConnectionTypes.Internal

        Select Case dbTypeString.ToUpper
            Case "INTERNAL" : p = DBInstance.DatabaseClasses.ConnectionTypes.Internal
            Case "MSSQL" : p = DBInstance.DatabaseClasses.ConnectionTypes.MsSql
            Case "ORACLE" : p = DBInstance.DatabaseClasses.ConnectionTypes.ORACLE
            Case "OLEDB" : p = DBInstance.DatabaseClasses.ConnectionTypes.OLEDB
            Case "ODBC" : p = DBInstance.DatabaseClasses.ConnectionTypes.ODBC
            Case "MYSQL" : p = DBInstance.DatabaseClasses.ConnectionTypes.MYSQL
        End Select

        Return p

    End Function

    ''' <summary>
    ''' A Nothing or whitespace-only message clears the caption. DoEvents repaints it right away,
    ''' because callers go on to do blocking work.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String)
        If msg Is Nothing Then msg = ""
        If msg.Trim() <> "" Then
            siStatus.Caption = msg
        Else
            siStatus.Caption = ""
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The filtered row count is shown only while the full item/location tab is selected, and
    ''' cleared on the other tabs.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        If e.Page Is tpShowItemLocation Then
            UpdateRowCountText()
        Else
            txtFullItemFilteredCount.Caption = ""
        End If
    End Sub

    Private Sub gvFullList_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvFullList.ColumnFilterChanged
        UpdateRowCountText()
    End Sub
    ''' <summary>
    ''' Example: with 1234 rows visible after filtering and 56789 in the table, the caption reads
    ''' "Rows: 1,234 of 56,789". Any exception blanks the caption instead.
    ''' </summary>
    Private Sub UpdateRowCountText()

        Dim ttlCount As Integer = 0

        Try

            If Not m_FullItemLocListDT Is Nothing Then
                ttlCount = m_FullItemLocListDT.Rows.Count
            End If

            ' The "###,###,##0" format still prints "0" for an empty table.
            txtFullItemFilteredCount.Caption = "Rows: " & Format(gvFullList.RowCount, "###,###,##0") & " of " & Format(ttlCount, "###,###,##0")

        Catch ex As Exception
            txtFullItemFilteredCount.Caption = ""
        End Try

    End Sub

    Private Sub gvFound_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvFound.ColumnFilterChanged
        UpdateMatchingRowCounts()
    End Sub
    ''' <summary>
    ''' Same caption format as UpdateRowCountText, written to lblMatchingCount. The visible count
    ''' comes from gvFound and the total from m_MatchingDT.
    ''' </summary>
    Private Sub UpdateMatchingRowCounts()

        Dim ttlCount As Integer = 0

        If Not m_MatchingDT Is Nothing Then
            ttlCount = m_MatchingDT.Rows.Count
        End If

        lblMatchingCount.Text = "Rows: " & Format(gvFound.RowCount, "###,###,##0") & " of " & Format(ttlCount, "###,###,##0")

    End Sub

    Private Sub gvMissing_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMissing.ColumnFilterChanged
        UpdateNotMatchingRowCounts()
    End Sub
    ''' <summary>
    ''' Same caption format, using gvMissing for the visible count and m_NotMatchingDT for the
    ''' total.
    ''' </summary>
    Private Sub UpdateNotMatchingRowCounts()

        Dim ttlCount As Integer = 0

        If Not m_NotMatchingDT Is Nothing Then
            ttlCount = m_NotMatchingDT.Rows.Count
        End If

        lblNotMatchingCount.Text = "Rows: " & Format(gvMissing.RowCount, "###,###,##0") & " of " & Format(ttlCount, "###,###,##0")

    End Sub

    ''' <summary>
    ''' Refresh does not load directly. It re-arms the timer, so loading runs from the tick after
    ''' the click handler returns.
    ''' </summary>
    Private Sub llRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llRefresh.Click
        RefreshTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes each arming run the three loads exactly once. The Finally
    ''' block hides every loading panel even if a load throws.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        Try
            RefreshTimer.Enabled = False

            ' Each loading panel is shown and painted before its blocking load, then hidden once
            ' the load returns.
            Me.pnlLoadingMatching.Visible = True
            Application.DoEvents()
            Me.LoadMatchingGrid()
            Me.pnlLoadingMatching.Visible = False
            Application.DoEvents()

            Me.pnlLoadingNotMatching.Visible = True
            Application.DoEvents()
            Me.LoadNotMatchingGrid()
            Me.pnlLoadingNotMatching.Visible = False
            Application.DoEvents()

            Me.pnlLoadingFullList.Visible = True
            Application.DoEvents()
            Me.LoadFullList()
            Me.pnlLoadingFullList.Visible = False
            Application.DoEvents()

        Catch ex As Exception

        Finally
            RefreshTimer.Enabled = False
            Me.pnlLoadingMatching.Visible = False
            Me.pnlLoadingNotMatching.Visible = False
            Me.pnlLoadingFullList.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a target file, exports, and offers to open the file only when ExportRawData reports
    ''' success.
    ''' </summary>
    Private Sub llExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles llExport.Click
        Dim errMsg As String
        Dim fileName As String
        Dim f As New SaveFileDialog
        Dim filter As String

        filter = ""
        fileName = ""

        filter = "XLS Files (*.xls)|*.xls|All files (*.*)|*.*"

        Try
            f.Filter = filter
            f.FilterIndex = 1
            f.RestoreDirectory = True
            If f.ShowDialog() = DialogResult.OK Then
                Application.DoEvents()
                fileName = f.FileName
                ' A cancelled or blank name ends here without exporting.
                If fileName Is Nothing Then fileName = ""
                If fileName.Trim() <> "" Then

                    Me.Cursor = Cursors.WaitCursor
                    UpdateStatus("Exporting...")

                    If ExportRawData(fileName) Then
                        UpdateStatus("")
                        Me.Cursor = Cursors.Default
                        OpenExportedFile(fileName)
                    End If
                End If
            End If
        Catch ex As Exception
            UpdateStatus("")
            Me.Cursor = Cursors.Default
            errMsg = BrasaZa.Globals.ProcessException(ex, "Export Data")
            bsMessageBox(errMsg, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            UpdateStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-sheet workbook from the three current tables and saves it to the given path,
    ''' replacing any existing file. Returns False if the old file cannot be deleted or if any step
    ''' throws; otherwise it returns True.
    ''' </summary>
    Public Function ExportRawData(ByVal sExcelFilePath As String) As Boolean

        Dim workbook As Aspose.Cells.Workbook
        Dim sheetName As String
        Dim i As Integer
        Dim success As Boolean

        workbook = New Aspose.Cells.Workbook()
        sheetName = "Sheet1"
        i = 0
        success = True

        Dim sheet As Aspose.Cells.Worksheet
        Dim titleStyle As Aspose.Cells.Style

        Try

            ' The old file is deleted up front. If it is locked or read-only, the export stops
            ' here with a message.
            If System.IO.File.Exists(sExcelFilePath) Then
                Try
                    System.IO.File.Delete(sExcelFilePath)
                Catch ex As Exception
                    bsMessageBox(ex.Message, , , "Error")
                    Return False
                End Try
            End If

            Dim licAspose As Aspose.Cells.License = New Aspose.Cells.License
            licAspose.SetLicense("Aspose.Cells.lic")

            Me.Cursor = Cursors.WaitCursor

            ' ********************************************
            ' MATCHING TAB
            '
            sheetName = "VMI " & Me.m_Customer

            ' A fresh workbook replaces the one created at declaration. Its default worksheet is
            ' looked up by the name "Sheet1" and renamed after the customer.
            workbook = New Aspose.Cells.Workbook
            sheet = workbook.Worksheets("Sheet1")
            If Not sheet Is Nothing Then
                sheet.Name = sheetName
            Else
                sheet = workbook.Worksheets.Add(sheetName)
            End If

            If Not sheet Is Nothing Then

                ' Aspose.Cells indexes rows and columns from zero, so (1,1) is cell B2. The
                ' not-found title at (1,7) is H2, which places the two tables side by side.
                sheet.Cells(1, 1).Value = "Matching Item / Locations"
                titleStyle = sheet.Cells(1, 1).GetStyle()
                titleStyle.Font.IsBold = True
                titleStyle.Font.Size = 14
                sheet.Cells(1, 1).SetStyle(titleStyle)

                sheet.Cells(2, 1).Value = "Process Date: " & Format(Me.m_ProcessDate, "MM/dd/yyyy")
                sheet.Cells(3, 1).Value = lblMatchingCount.Text

                sheet.Cells(1, 7).Value = "Item / Location Not Found"
                titleStyle = sheet.Cells(1, 7).GetStyle()
                titleStyle.Font.IsBold = True
                titleStyle.Font.Size = 14
                sheet.Cells(1, 7).SetStyle(titleStyle)

                sheet.Cells(3, 7).Value = lblNotMatchingCount.Text

                ' Both tables start at zero-based row 5 (sheet row 6), in columns B and H, with
                ' their column names as headers. If a loader left a table as Nothing, the import
                ' throws and the error is reported under the sheet name.
                sheet.Cells.ImportDataTable(Me.m_MatchingDT, True, 5, 1, False, False)
                sheet.Cells.ImportDataTable(Me.m_NotMatchingDT, True, 5, 7, False, False)

                ' Bolds header row 5 across every used column, from column 0 to the rightmost
                ' filled one.
                For i = 0 To sheet.Cells.MaxColumn

                    titleStyle = sheet.Cells(5, i).GetStyle()
                    titleStyle.Font.IsBold = True
                    titleStyle.Font.Size = 10
                    sheet.Cells(5, i).SetStyle(titleStyle)

                Next

                sheet.AutoFitColumns()

                sheet.Cells.SetRowHeightPixel(1, 30)
                sheet.Cells.SetRowHeightPixel(5, 24)

            End If

            ' ********************************************
            ' FULL TAB TAB
            '
            sheetName = "Full Item Location List"

            ' If the new workbook has no sheet by this name, Add creates it.
            sheet = workbook.Worksheets(sheetName)
            If Not sheet Is Nothing Then
                sheet.Name = sheetName
            Else
                sheet = workbook.Worksheets.Add(sheetName)
            End If

            If Not sheet Is Nothing Then

                ' Header names go to A2, which is zero-based row 1, and the next loop bolds that
                ' row.
                sheet.Cells.ImportDataTable(Me.m_FullItemLocListDT, True, "A2")
                For i = 0 To sheet.Cells.MaxColumn
                    titleStyle = sheet.Cells(1, i).GetStyle()
                    titleStyle.Font.IsBold = True
                    titleStyle.Font.Size = 10
                    sheet.Cells(1, i).SetStyle(titleStyle)
                Next

                sheet.AutoFitColumns()

                sheet.Cells.SetRowHeightPixel(1, 30)

            End If


            workbook.Save(sExcelFilePath)

        Catch ex As Exception
            success = False
            Me.Cursor = Cursors.Default
            ' The current sheetName is put in front of the message, so the user can tell which
            ' section of the export failed.
            If sheetName Is Nothing Then sheetName = ""
            bsMessageBox(sheetName & ": " & ex.Message, , , "Error")

        Finally

            Me.Cursor = Cursors.Default

            sheet = Nothing
            workbook = Nothing

        End Try

        Return success

    End Function

    ''' <summary>
    ''' Launches the file only if the user answers Yes. Errors from launching are ignored, because
    ''' the export itself has already succeeded.
    ''' </summary>
    Private Sub OpenExportedFile(ByVal FileName As String)
        If bsMessageBox("File created! " & vbCrLf & vbCrLf & "Would you like to open the file?" & vbCrLf, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Export") = NorteVo.bsMsgBox.ReturnValues.Yes Then
            Try
                Dim p As New IxviVio.RSIProcess(FileName, "")
                p.RunNoWait()
                p = Nothing
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
