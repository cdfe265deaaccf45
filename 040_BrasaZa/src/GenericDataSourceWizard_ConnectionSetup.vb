' Turns the connection page's controls into connection strings for seven source kinds (Excel,
' Access, ODBC, OLE DB, SQL Server, Oracle, MySQL) and moves settings between those controls and a
' LocalDataSourceObject. Setting LocalDataObject fills the controls through LoadLocalDataObject.
' SaveLocalDataObject builds a fresh object from the controls, and when the user supplies the SQL
' it calls GetQuerySchemaFields to read the query's columns from a live connection. The wizard
' page handlers connect with a DBInstance to fill the catalog list, and FillTablesList fills the
' table list; each opens its own connection, closes it in Finally and reports errors in a message
' box. The Build functions also set m_DisplayServer as a side effect, and m_ConnectionType and
' m_ConnectString are written by the page handlers and read by CreateConnectionObject.
Imports NorteVo

Partial Public Class GenericDataSourceWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Constructors / Properties "

    ''' <summary>
    ''' Creates an empty data object and parameter list, so LocalDataObject and AddParameter work
    ''' before the form is shown; the Load handler does not reset either of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' This default object is replaced when the caller sets LocalDataObject.
        m_LocalDataObject = New DatabaseClasses.LocalDataSourceObject
        m_Parameters = New ArrayList
    End Sub

    ''' <summary>
    ''' Resets the catalog and table lists and the display server when the form loads; the data
    ''' object and parameters set by the caller are kept.
    ''' </summary>
    Private Sub GenericDataSourceWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' True unless the wizard is cancelled (Wizard1_CloseFromCancel).
        m_Status = True
        m_Catalogs = New ArrayList
        m_DisplayServer = ""
        m_OrigTablesList = New ArrayList
        ' The favourites panel starts folded.
        ddFavs.SwitchStatus()
    End Sub

    ''' <summary>Setting it loads the object into the controls.</summary>
    Public Property LocalDataObject() As DatabaseClasses.LocalDataSourceObject
        Get
            ' Once SaveLocalDataObject has run, this is a new instance built from the controls,
            ' not the object that was passed in.
            Return m_LocalDataObject
        End Get
        Set(ByVal value As DatabaseClasses.LocalDataSourceObject)
            m_LocalDataObject = value
            ' Nothing is accepted here, because LoadLocalDataObject puts a new empty object in its
            ' place before reading it.
            LoadLocalDataObject()
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>The parameter values the preview puts in place of &lt;CRP&gt;name&lt;/CRP&gt;.</summary>
    Public Sub ClearParameters()
        m_Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Replacement is plain, case-sensitive text: with ("Id","5") added, "WHERE
    ''' id=&lt;CRP&gt;Id&lt;/CRP&gt;" becomes "WHERE id=5". Duplicate names are both kept, and the
    ''' first one added fills the tag, because the first Replace removes it.
    ''' </summary>
    Public Sub AddParameter(ByVal pName As String, ByVal pValue As String)
        m_Parameters.Add(New ParameterReplacement With {.pName = pName, .pValue = pValue})
    End Sub

#End Region

    ''' <summary>
    ''' A blank or all-space password gives "Persist Security Info=False". Otherwise the untrimmed
    ''' text goes into Jet OLEDB:Database Password.
    ''' </summary>
    Private Function BuildAccessOtherParams() As String
        If txtAccessDatabasePassword.Text.Trim = "" Then
            Return "Persist Security Info=False"
        Else
            Return "Jet OLEDB:Database Password=" & txtAccessDatabasePassword.Text
        End If
    End Function

    ''' <summary>
    ''' With index 0 and headers checked this gives Extended Properties="Excel 8.0;HDR=Yes". With
    ''' another index, headers unchecked and intermixed-as-text checked, it gives Extended
    ''' Properties="Excel 12.0 Xml;HDR=No;IMEX=1". The closing quote is added last, after any IMEX
    ''' part.
    ''' </summary>
    Private Function BuildExcelOtherParams() As String
        ' Extended Properties holds its own semicolons, so its value is quoted.
        Dim Params As String = "Extended Properties=""Excel " & If(cboOfficeVersion.SelectedIndex = 0, "8.0", "12.0 Xml") & ";"
        Params &= If(chkExcelHasColumnHeaders.Checked, "HDR=Yes", "HDR=No")
        If chkReadIntermixedColumnsAsText.Checked Then Params &= ";IMEX=1"
        Return Params & Chr(34)
    End Function

    Private Function OfficeProvider() As String
        ' Index 0 is Office 2003 (Jet); any other index is 2007 and up (ACE).
        Return If(cboOfficeVersion.SelectedIndex = 0, "Microsoft.Jet.OLEDB.4.0", "Microsoft.ACE.OLEDB.12.0")
    End Function

    ''' <summary>
    ''' The file name is used both as the Data Source and as the display server. Example: file
    ''' book.xls with index 0 gives Provider=Microsoft.Jet.OLEDB.4.0;Data Source=book.xls;Extended
    ''' Properties="Excel 8.0;HDR=Yes".
    ''' </summary>
    Private Function BuildExcelConnectString() As String
        m_DisplayServer = txtOfficeFileName.Text
        Return "Provider=" & OfficeProvider() & ";Data Source=" & txtOfficeFileName.Text & ";" & BuildExcelOtherParams()
    End Function

    ''' <summary>
    ''' Same shape as the Excel string, but the trailing part carries the database password or
    ''' Persist Security Info.
    ''' </summary>
    Private Function BuildAccessConnectString() As String
        m_DisplayServer = txtOfficeFileName.Text
        Return "Provider=" & OfficeProvider() & ";Data Source=" & txtOfficeFileName.Text & ";" & BuildAccessOtherParams()
    End Function

    ''' <summary>
    ''' The DSN is taken from the cboDrivers text, and the server and catalog boxes are ignored.
    ''' User, password and extra parameters are added only when they are not blank: DSN "Sales",
    ''' user "u1" and an empty password give "DSN=Sales;uid=u1".
    ''' </summary>
    Private Function BuildODBCConnectString() As String
        Dim ConnectString As String = "DSN=" & cboDrivers.Text
        m_DisplayServer = cboDrivers.Text
        If txtUserName.Text.Trim <> "" Then ConnectString &= ";uid=" & txtUserName.Text
        If txtPassword.Text.Trim <> "" Then ConnectString &= ";pwd=" & txtPassword.Text
        If txtOtherParams.Text.Trim <> "" Then ConnectString &= ";" & txtOtherParams.Text
        Return ConnectString
    End Function

    ''' <summary>
    ''' The provider comes from cboDrivers, and Data Source is always written, even when the server
    ''' box is empty. The optional parts follow in a fixed order: user, password, catalog, then the
    ''' raw extra text.
    ''' </summary>
    Private Function BuildOLEDBConnectString() As String
        Dim ConnectString As String = "Provider=" & cboDrivers.Text & ";Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text
        If txtUserName.Text.Trim <> "" Then ConnectString &= ";User ID=" & txtUserName.Text
        If txtPassword.Text.Trim <> "" Then ConnectString &= ";Password=" & txtPassword.Text
        If txtCatalog.Text.Trim <> "" Then ConnectString &= ";Initial Catalog=" & txtCatalog.Text
        If txtOtherParams.Text.Trim <> "" Then ConnectString &= ";" & txtOtherParams.Text
        Return ConnectString
    End Function

    ''' <summary>
    ''' Has no Provider keyword; the connection kind reaches DBInstance as the separate
    ''' ConnectionTypes value. The Nothing checks keep Trim from being called on a missing Text.
    ''' Example: server "srv" and catalog "db" give "Data Source=srv;Initial Catalog=db".
    ''' </summary>
    Private Function BuildMSSQLConnectString() As String
        Dim result As String = ""
        result = "Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text
        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            result &= ";User ID=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            result &= ";Password=" & txtPassword.Text
        End If
        If txtCatalog.Text IsNot Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            result &= ";Initial Catalog=" & txtCatalog.Text
        End If
        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim s As String = txtOtherParams.Text
            result &= ";" & s
        End If
        Return result

    End Function

    ''' <summary>
    ''' Produces the same text as the SQL Server builder; only the ConnectionTypes value passed
    ''' alongside it tells the two apart.
    ''' </summary>
    Private Function BuildMySQLConnectString() As String
        Dim result As String = ""
        result = "Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text
        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            result &= ";User ID=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            result &= ";Password=" & txtPassword.Text
        End If
        If txtCatalog.Text IsNot Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            result &= ";Initial Catalog=" & txtCatalog.Text
        End If
        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim s As String = txtOtherParams.Text
            result &= ";" & s
        End If
        Return result

    End Function

    ''' <summary>
    ''' Unlike the SQL Server and MySQL builders, this one leaves the catalog box out of the string
    ''' even when it is filled.
    ''' </summary>
    Private Function BuildOracleConnectString() As String
        Dim result As String = ""
        result = "Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text
        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            result &= ";User ID=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            result &= ";Password=" & txtPassword.Text
        End If

        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim s As String = txtOtherParams.Text
            result &= ";" & s
        End If
        Return result

    End Function

    Private Sub btnViewConnectString_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnViewConnectString.LinkClicked
        ViewConnectString()
    End Sub

    ''' <summary>
    ''' Each radio button is tested on its own, and the string comes from the checked one. Building
    ''' it also updates m_DisplayServer, even though the string is only being viewed. When no kind
    ''' is checked, an empty string is shown.
    ''' </summary>
    Private Sub ViewConnectString()
        Dim strCS As String = ""

        If rdoOLEDB.Checked = True Then strCS = BuildOLEDBConnectString()
        If rdoODBC.Checked = True Then strCS = BuildODBCConnectString()
        If rdoMSSQL.Checked = True Then strCS = BuildMSSQLConnectString()
        If rdoOracle.Checked = True Then strCS = BuildOracleConnectString()
        If rdoMySQL.Checked = True Then strCS = BuildMySQLConnectString()
        If rdoExcel.Checked = True Then strCS = BuildExcelConnectString()
        If rdoAccess.Checked = True Then strCS = BuildAccessConnectString()
        If strCS Is Nothing Then
            strCS = ""
        End If

        bsMessageBox(strCS, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Connect String")
    End Sub

    ''' <summary>
    ''' All seven radios are cleared first, so a choice left from an earlier object does not stay
    ''' checked next to the new one.
    ''' </summary>
    Private Sub LoadLocalDataObject()
        If m_LocalDataObject Is Nothing Then
            m_LocalDataObject = New DatabaseClasses.LocalDataSourceObject
        End If
        rdoExcel.Checked = False
        rdoAccess.Checked = False
        rdoODBC.Checked = False
        rdoOLEDB.Checked = False
        rdoMSSQL.Checked = False
        rdoOracle.Checked = False
        rdoMySQL.Checked = False
        Select Case m_LocalDataObject.ConnObject.ConnectionType
            Case ConnectionTypes.Excel
                rdoExcel.Checked = True
                txtOfficeFileName.Text = m_LocalDataObject.OfficeFileName
                chkExcelHasColumnHeaders.Checked = m_LocalDataObject.ExcelHeaders
                chkReadIntermixedColumnsAsText.Checked = m_LocalDataObject.ExcelReadIntermixedAsText
                ' Stored version text that contains "2003" selects index 0 (Jet), any other text
                ' selects index 1, and a missing version defaults to index 0. SaveLocalDataObject
                ' stores the combo's text, and this test reads it back.
                If m_LocalDataObject.OfficeVersion IsNot Nothing Then
                    If InStr(m_LocalDataObject.OfficeVersion, "2003") <> 0 Then
                        cboOfficeVersion.SelectedIndex = 0
                    Else
                        cboOfficeVersion.SelectedIndex = 1
                    End If
                Else
                    cboOfficeVersion.SelectedIndex = 0
                End If
            Case ConnectionTypes.Access

                rdoAccess.Checked = True
                txtOfficeFileName.Text = m_LocalDataObject.OfficeFileName
                If m_LocalDataObject.OfficeVersion IsNot Nothing Then
                    If InStr(m_LocalDataObject.OfficeVersion, "2003") <> 0 Then
                        cboOfficeVersion.SelectedIndex = 0
                    Else
                        cboOfficeVersion.SelectedIndex = 1
                    End If
                Else
                    cboOfficeVersion.SelectedIndex = 0
                End If
                txtAccessDatabasePassword.Text = m_LocalDataObject.AccessPassword

            ' The five server kinds share LoadConnectionInfo, which restores all six connection
            ' fields whatever the kind uses.
            Case ConnectionTypes.Odbc
                rdoODBC.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.Oledb
                rdoOLEDB.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.MsSql
                rdoMSSQL.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.MySQL
                rdoMySQL.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.Oracle
                rdoOracle.Checked = True
                LoadConnectionInfo()

        End Select
        ' The field list is rebuilt from the object; when the array is Nothing, the list stays
        ' empty.
        Dim sa As String() = m_LocalDataObject.GetSelectedFieldsAsStringArray()
        slFields.Items.Clear()
        If sa IsNot Nothing Then
            slFields.Items.AddRange(sa)
        End If
        ' Index 0 means the SQL is generated from the chosen fields, and index 1 means a supplied
        ' statement. SaveLocalDataObject reads the same mapping back.
        If m_LocalDataObject.AutoGenerateSQL = True Then
            rdoAutoOrSupplySQL.SelectedIndex = 0
        Else
            rdoAutoOrSupplySQL.SelectedIndex = 1
        End If
        txtSQLStatement.Text = m_LocalDataObject.SQLStatement

    End Sub

    ''' <summary>
    ''' Throws away the current object and builds a new one from the controls, so a value of the old
    ''' object that is not written below does not carry over.
    ''' </summary>
    Private Sub SaveLocalDataObject()
        m_LocalDataObject = Nothing
        m_LocalDataObject = New DatabaseClasses.LocalDataSourceObject

        'Store the data from the rawdata screen
        If rdoExcel.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Excel
            If cboOfficeVersion.SelectedIndex = 0 Then 'Office 2003
                m_LocalDataObject.ConnObject.Driver = "Microsoft.Jet.OLEDB.4.0" 'Jet on 2003
            Else
                m_LocalDataObject.ConnObject.Driver = "Microsoft.ACE.OLEDB.12.0" 'ACE on 2007 and up
            End If
            m_LocalDataObject.ConnObject.Server = txtOfficeFileName.Text
            m_LocalDataObject.ConnObject.OtherParams = BuildExcelOtherParams()
            ' Both Office kinds get a fixed US-style date format and one row per transaction.
            m_LocalDataObject.ConnObject.DefaultDateFormat = "MM/dd/yyyy"
            m_LocalDataObject.ConnObject.DefaultRowsPerTransaction = 1
            m_LocalDataObject.ConnectionString = BuildExcelConnectString()
        End If

        If rdoAccess.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Access
            If cboOfficeVersion.SelectedIndex = 0 Then 'Office 2003
                m_LocalDataObject.ConnObject.Driver = "Microsoft.Jet.OLEDB.4.0" 'Jet on 2003
            Else
                m_LocalDataObject.ConnObject.Driver = "Microsoft.ACE.OLEDB.12.0" 'ACE on 2007 and up
            End If
            m_LocalDataObject.ConnObject.Server = txtOfficeFileName.Text
            m_LocalDataObject.ConnObject.OtherParams = BuildAccessOtherParams()
            m_LocalDataObject.ConnObject.DefaultDateFormat = "MM/dd/yyyy"
            m_LocalDataObject.ConnObject.DefaultRowsPerTransaction = 1
            m_LocalDataObject.ConnectionString = BuildAccessConnectString()
        End If

        ' For the server kinds only the type and string are set here; driver, server and
        ' credentials are copied by SaveConnectionInfo in the Select below.
        If rdoODBC.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Odbc
            m_LocalDataObject.ConnectionString = BuildODBCConnectString()
        End If
        If rdoOLEDB.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Oledb
            m_LocalDataObject.ConnectionString = BuildOLEDBConnectString()
        End If
        If rdoMSSQL.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.MsSql
            m_LocalDataObject.ConnectionString = BuildMSSQLConnectString()
        End If
        If rdoOracle.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Oracle
            m_LocalDataObject.ConnectionString = BuildOracleConnectString()
        End If
        If rdoMySQL.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.MySQL
            m_LocalDataObject.ConnectionString = BuildMySQLConnectString()
        End If
        ' This second pass stores the raw control values that LoadLocalDataObject reads back,
        ' apart from the connection string built above.
        Select Case m_LocalDataObject.ConnObject.ConnectionType
            Case ConnectionTypes.Excel
                m_LocalDataObject.OfficeFileName = txtOfficeFileName.Text
                m_LocalDataObject.ExcelHeaders = chkExcelHasColumnHeaders.Checked
                m_LocalDataObject.ExcelReadIntermixedAsText = chkReadIntermixedColumnsAsText.Checked
                m_LocalDataObject.OfficeVersion = cboOfficeVersion.Text
            Case ConnectionTypes.Access

                m_LocalDataObject.OfficeFileName = txtOfficeFileName.Text
                m_LocalDataObject.OfficeVersion = cboOfficeVersion.Text
                m_LocalDataObject.AccessPassword = txtAccessDatabasePassword.Text
            Case ConnectionTypes.Odbc
                SaveConnectionInfo()
            Case ConnectionTypes.Oledb
                SaveConnectionInfo()
            Case ConnectionTypes.MsSql
                SaveConnectionInfo()
            Case ConnectionTypes.MySQL
                SaveConnectionInfo()
            Case ConnectionTypes.Oracle
                SaveConnectionInfo()
        End Select

        m_LocalDataObject.SQLStatement = txtSQLStatement.Text
        ' A missing syntax preference is stored as an empty string rather than Nothing.
        If m_PreferredSQLSyntax Is Nothing Then
            m_PreferredSQLSyntax = ""
        End If
        m_LocalDataObject.PreferredSQLSyntax = m_PreferredSQLSyntax
        Dim s As String
        ' SelectedTable is written only when a table is selected; otherwise it keeps the new
        ' object's default.
        If lstTables.SelectedIndex >= 0 Then
            m_LocalDataObject.SelectedTable = CStr(lstTables.Items(lstTables.SelectedIndex))
        End If

        ' In auto mode the fields are copied from the list as they appear. In supplied-SQL mode
        ' they come from running the statement's schema query, which needs a working connection
        ' and must follow the ConnObject assignments above.
        If rdoAutoOrSupplySQL.SelectedIndex = 0 Then
            m_LocalDataObject.AutoGenerateSQL = True
            m_LocalDataObject.SelectedFields.Clear()
            For Each s In slFields.Items
                m_LocalDataObject.SelectedFields.Add(s)
            Next
        Else
            m_LocalDataObject.AutoGenerateSQL = False
            GetQuerySchemaFields()
        End If
    End Sub

    ''' <summary>
    ''' Exits without change when there is no object or the statement is blank. It replaces the
    ''' &lt;CRP&gt; parameter tags, connects with the object's own ConnObject.BuildConnectString
    ''' rather than the form's builders, asks for the query schema, and replaces SelectedFields with
    ''' each column's SimpleColumnName.
    ''' </summary>
    Public Sub GetQuerySchemaFields()
        Dim dbConn As DatabaseClasses.DBInstance = Nothing
        Dim fieldsFound As FileStructureCollection
        Dim recFS As FileStructure
        Dim qry As String = ""
        Try 'deal with no fresh DML entered
            If m_LocalDataObject Is Nothing Then Exit Sub
            If m_LocalDataObject.SQLStatement Is Nothing Then Exit Sub
            If m_LocalDataObject.SQLStatement.Trim = "" Then Exit Sub
            qry = m_LocalDataObject.SQLStatement
            ' An error during replacement is ignored, so the query runs with whatever replacements
            ' were already made.
            Try
                'replace the parameters with their values
                If m_Parameters IsNot Nothing AndAlso m_Parameters.Count > 0 Then
                    Dim pr As ParameterReplacement
                    For Each pr In m_Parameters
                        qry = qry.Replace("<CRP>" & pr.pName & "</CRP>", pr.pValue)
                    Next
                End If
            Catch ex As Exception

            End Try
            Me.Cursor = Cursors.WaitCursor
            ' The connection comes from the ConnObject that the save filled in, so the fields must
            ' be set before this call is made.
            dbConn = New DatabaseClasses.DBInstance(m_LocalDataObject.ConnObject.BuildConnectString, m_LocalDataObject.ConnObject.ConnectionType)
            dbConn.Connect()

            fieldsFound = dbConn.GetQuerySchema(qry, m_LocalDataObject.ConnObject.GetDBTypeMappingName)
            ' The list is cleared only after the schema call returns, so a failed connection or
            ' query leaves the previous fields in place.
            m_LocalDataObject.SelectedFields.Clear()
            For Each recFS In fieldsFound
                m_LocalDataObject.SelectedFields.Add(recFS.SimpleColumnName)
            Next

        Catch ex As Exception
            ' The cursor is reset before the message box so the user does not see a wait cursor
            ' over the error; Finally resets it again on every path.
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            If dbConn IsNot Nothing Then
                dbConn.Close()
                dbConn = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the six ConnObject fields straight into the shared server controls;
    ''' SaveConnectionInfo is its exact reverse.
    ''' </summary>
    Private Sub LoadConnectionInfo()
        cboDrivers.Text = m_LocalDataObject.ConnObject.Driver
        txtServer.Text = m_LocalDataObject.ConnObject.Server
        txtCatalog.Text = m_LocalDataObject.ConnObject.Catalog
        txtUserName.Text = m_LocalDataObject.ConnObject.UserName
        txtPassword.Text = m_LocalDataObject.ConnObject.Password
        txtOtherParams.Text = m_LocalDataObject.ConnObject.OtherParams
    End Sub

    Private Sub SaveConnectionInfo()
        m_LocalDataObject.ConnObject.Driver = cboDrivers.Text
        m_LocalDataObject.ConnObject.Server = txtServer.Text
        m_LocalDataObject.ConnObject.Catalog = txtCatalog.Text
        m_LocalDataObject.ConnObject.UserName = txtUserName.Text
        m_LocalDataObject.ConnObject.Password = txtPassword.Text
        m_LocalDataObject.ConnObject.OtherParams = txtOtherParams.Text
    End Sub

    ''' <summary>
    ''' Fills the DBInstance's Connection from the current controls and m_ConnectionType, creating
    ''' one first if none exists. It is called right after Connect, so the instance records the
    ''' settings that were used. A Nothing instance is left alone.
    ''' </summary>
    Private Sub CreateConnectionObject(ByRef dbConn As DatabaseClasses.DBInstance)
        If dbConn IsNot Nothing Then
            If dbConn.Connection Is Nothing Then dbConn.Connection = New ConnectionObject
            dbConn.Connection.ConnectionType = m_ConnectionType
            dbConn.Connection.Driver = cboDrivers.Text
            dbConn.Connection.Server = txtServer.Text
            dbConn.Connection.Catalog = txtCatalog.Text
            dbConn.Connection.UserName = txtUserName.Text
            dbConn.Connection.Password = txtPassword.Text
            dbConn.Connection.OtherParams = txtOtherParams.Text
        End If
    End Sub

    ''' <summary>
    ''' Clicking on the page folds the favourites panel when it is open, which is judged by its
    ''' height being over 50 pixels.
    ''' </summary>
    Private Sub ConnectionInfoPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectionInfoPage.Click
        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub

    ''' <summary>
    ''' Back always returns to the database-type page, whatever kind was chosen.
    ''' </summary>
    Private Sub ConnectionInfoPage_CloseFromBack(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles ConnectionInfoPage.CloseFromBack
        'go back to the connection type if not connection by properties
        e.Page = DBTypePage
    End Sub

    ''' <summary>
    ''' Builds the string for the checked server kind, connects, and lists its databases. A blank
    ''' entry is added first, so an ItemCount of 2 means exactly one catalog. Example: SQL Server
    ''' with one database "A" gives items "", "A"; index 1 is selected and the wizard jumps to table
    ''' selection. With "A" and "B", ItemCount is 3, the page change is left to the wizard, and the
    ''' catalog matching the catalog box is preselected.
    ''' </summary>
    Private Sub ConnectionInfoPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles ConnectionInfoPage.CloseFromNext
        'Select the catalog page
        'See if oledb or odbc
        Dim s As String = ""
        Dim dbConn As DatabaseClasses.DBInstance = Nothing
        Dim indx As Integer = -1
        Try
            Me.Cursor = Cursors.WaitCursor
            If rdoOLEDB.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                s = BuildOLEDBConnectString()
            End If
            If rdoODBC.Checked = True Then
                m_ConnectionType = ConnectionTypes.Odbc
                s = BuildODBCConnectString()
            End If
            If rdoMSSQL.Checked = True Then
                m_ConnectionType = ConnectionTypes.MsSql
                s = BuildMSSQLConnectString()
            End If
            If rdoOracle.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oracle
                s = BuildOracleConnectString()
            End If
            If rdoMySQL.Checked = True Then
                m_ConnectionType = ConnectionTypes.MySQL
                s = BuildMySQLConnectString()
            End If
            ' m_ConnectString is saved before s is reused as the loop variable for the database
            ' names.
            m_ConnectString = s

            dbConn = New DatabaseClasses.DBInstance(s, m_ConnectionType)
            dbConn.Connect()
            CreateConnectionObject(dbConn)
            lstCatalogs.Items.Clear()
            ' The blank entry lets ODBC and Oracle go on with no catalog chosen, because index 0
            ' is selected for them.
            lstCatalogs.Items.Add("")
            If dbConn.Databases IsNot Nothing Then
                For Each s In dbConn.Databases
                    lstCatalogs.Items.Add(s)
                Next
            End If
            ' With a single catalog, or for ODBC, Access or Oracle, the catalog page is skipped.
            ' A single SQL Server or OLE DB catalog is selected; otherwise the blank entry at index 0 is.
            If lstCatalogs.ItemCount = 2 Or rdoODBC.Checked = True Or rdoAccess.Checked = True Or rdoOracle.Checked = True Then
                'select the database and go to table selection
                lstCatalogs.SelectedIndex = If(lstCatalogs.ItemCount = 2 AndAlso (rdoMSSQL.Checked Or rdoOLEDB.Checked), 1, 0)
                FillTablesList() 'if one catalog, no need to ask for it
                e.Page = TableOrQuery
            Else
                'Let user pick a catalog
                Try
                    If txtCatalog.Text Is Nothing Then txtCatalog.Text = ""
                    If txtCatalog.Text.Trim <> "" Then
                        ' An exact match on the typed catalog is preselected; failures in this
                        ' lookup are ignored so that navigation still goes ahead.
                        indx = lstCatalogs.FindStringExact(txtCatalog.Text, 0)
                        If indx >= 0 Then lstCatalogs.SelectedIndex = indx
                    End If
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
            ' On any failure the wizard stays on the connection page so the user can correct the
            ' settings.
            e.Page = ConnectionInfoPage
        Finally
            If dbConn IsNot Nothing Then dbConn.Close()
            dbConn = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' After a catalog is picked, the table list is filled from that catalog.
    ''' </summary>
    Private Sub SelectDBPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles SelectDBPage.CloseFromNext
        FillTablesList()
    End Sub

    ''' <summary>
    ''' Copies a non-blank selected catalog into the catalog box, rebuilds the connection string,
    ''' and loads the table names into lstTables, m_Tables and m_OrigTablesList. Excel and Access
    ''' connect as Oledb but keep their own kind in curCT, so they take the second branch, which
    ''' does not touch the catalog.
    ''' </summary>
    Private Sub FillTablesList()
        'Read the selected catalog and then fill the tables
        Dim s As String = ""
        Dim dbConn As DatabaseClasses.DBInstance = Nothing
        Dim sa As String()
        Dim selectedCatalog As String = ""
        Dim indx2 As Integer = 0
        Dim indx3 As Integer = 0
        Dim selTbls As DatabaseClasses.TableCollection
        Dim curCT As ConnectionTypes
        Dim tbByTable As DatabaseClasses.TableObject

        Try
            Me.Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()
            Try
                If lstCatalogs.SelectedIndex >= 0 Then
                    selectedCatalog = CStr(lstCatalogs.SelectedItem)
                    If selectedCatalog Is Nothing Then selectedCatalog = ""
                    If selectedCatalog.Trim <> "" Then
                        txtCatalog.Text = selectedCatalog
                    End If
                End If
            Catch ex As Exception

            End Try
            ' m_OrigTablesList holds the table names as last loaded; it is cleared on every fill.
            If m_OrigTablesList Is Nothing Then m_OrigTablesList = New ArrayList
            m_OrigTablesList.Clear()

            If rdoOLEDB.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                curCT = ConnectionTypes.Oledb
                s = BuildOLEDBConnectString()
            End If
            If rdoODBC.Checked = True Then
                m_ConnectionType = ConnectionTypes.Odbc
                curCT = ConnectionTypes.Odbc
                s = BuildODBCConnectString()
            End If
            If rdoMSSQL.Checked = True Then
                m_ConnectionType = ConnectionTypes.MsSql
                curCT = ConnectionTypes.MsSql
                s = BuildMSSQLConnectString()
            End If
            If rdoOracle.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oracle
                curCT = ConnectionTypes.Oracle
                s = BuildOracleConnectString()
            End If
            If rdoExcel.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                curCT = ConnectionTypes.Excel
                s = BuildExcelConnectString()
            End If
            If rdoAccess.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                curCT = ConnectionTypes.Access
                s = BuildAccessConnectString()
            End If
            If rdoMySQL.Checked = True Then
                m_ConnectionType = ConnectionTypes.MySQL
                curCT = ConnectionTypes.MySQL
                s = BuildMySQLConnectString()
            End If

            m_ConnectString = s
            If m_Tables Is Nothing Then
                m_Tables = New DatabaseClasses.TableCollection
            Else
                m_Tables.Clear()
            End If

            ' For SQL Server and OLE DB, the catalog box is set to the selected item, even the
            ' blank one, and the string is rebuilt so it carries that Initial Catalog.
            If curCT = ConnectionTypes.MsSql Or curCT = ConnectionTypes.Oledb Then
                lstTables.Items.Clear()

                txtCatalog.Text = CStr(lstCatalogs.Items(lstCatalogs.SelectedIndex))
                If m_ConnectionType = ConnectionTypes.MsSql Then s = BuildMSSQLConnectString()
                If m_ConnectionType = ConnectionTypes.Oledb Then s = BuildOLEDBConnectString()
                dbConn = New DatabaseClasses.DBInstance(s, m_ConnectionType)
                dbConn.Connect()
                CreateConnectionObject(dbConn)
                selTbls = dbConn.GetTables("*")
                If selTbls IsNot Nothing Then
                    ' The array is sized to the collection; the Count label shows only the
                    ' non-null entries that were placed in it.
                    ReDim sa(selTbls.Count - 1)
                    For Each tbByTable In selTbls
                        If tbByTable IsNot Nothing Then
                            sa(indx2) = tbByTable.CanonicalTableName
                            indx2 += 1
                            m_OrigTablesList.Add(tbByTable.CanonicalTableName)
                        End If
                        ' m_Tables receives every entry as returned, while the list and
                        ' m_OrigTablesList hold only the names of non-null tables.
                        m_Tables.Add(tbByTable)
                    Next
                    lstTables.Items.AddRange(sa)
                    lblTableCount.Text = "Count: " & indx2
                End If

            Else
                dbConn = New DatabaseClasses.DBInstance(s, m_ConnectionType)
                dbConn.Connect()
                CreateConnectionObject(dbConn)
                lstTables.Items.Clear()
                ' This branch replaces m_Tables with the returned collection, so the Clear above
                ' has no effect here.
                m_Tables = dbConn.GetTables("*") 'get all tables for the chosen schema from the connectstring
                If m_Tables IsNot Nothing Then
                    ReDim sa(m_Tables.Count - 1)
                    If m_Tables IsNot Nothing Then
                        For Each tbByTable In m_Tables
                            If tbByTable IsNot Nothing Then
                                sa(indx2) = tbByTable.CanonicalTableName
                                indx2 += 1
                                m_OrigTablesList.Add(tbByTable.CanonicalTableName)
                            End If
                        Next
                        lstTables.Items.AddRange(sa)
                        lblTableCount.Text = "Count: " & indx2
                    End If
                End If
            End If

            ' The saved table is reselected by exact name. When no table was saved or the name is
            ' not found, the first table is selected.
            If m_LocalDataObject.SelectedTable Is Nothing Then m_LocalDataObject.SelectedTable = ""
            If m_LocalDataObject.SelectedTable.Trim <> "" Then
                If lstTables.Items.Count > 0 Then
                    indx3 = lstTables.FindStringExact(m_LocalDataObject.SelectedTable, 0)
                    If indx3 >= 0 Then lstTables.SelectedIndex = indx3
                End If
            End If
            If lstTables.SelectedIndex = -1 Then lstTables.SelectedIndex = 0

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' EndUpdate pairs with the BeginUpdate above and runs even after an error, so the list
            ' repaints.
            lstTables.EndUpdate()
            If dbConn IsNot Nothing Then dbConn.Close()
            dbConn = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub


End Class
