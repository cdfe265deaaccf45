' Drives a multi-page wizard that collects connection details for one of five connection types,
' connects, lists catalogs and tables, and loads the schema of the tables the user picks. Control
' runs through the page events in order: leaving DBTypePage sets field visibility and fills
' cboDrivers; leaving ConnectionInfoPage builds a connect string, connects and lists catalogs;
' leaving SelectDBPage calls FillTablesList; showing FinishedPage calls LoadTables. The
' connect-string builders read the text boxes directly, and the catalog loops write each catalog
' into txtCatalog before calling them. Results leave through the Tables, Catalogs, PKFKReferences,
' ConnectString and Status properties, and saved connections are exchanged with Dbf through two
' event handlers.
Imports NorteVo

''' <summary>
''' Nearly all state lives in the form's controls. The m_ fields hold the results of the latest
''' connect-string build, the table listing and the import, so the properties reflect the last page
''' event that ran.
''' </summary>
Public Class DatabaseWizard

#Region "Form Variables"

    ''' <summary>
    ''' Written by ConnectionInfoPage_CloseFromNext and FillTablesList from the checked radio.
    ''' LoadTables reuses it unchanged for the connection types that do not loop over catalogs.
    ''' </summary>
    Private m_ConnectString As String
    ''' <summary>
    ''' Set from the checked radio each time a connect string is built for a connection, or through
    ''' the ConnectionType property, which also syncs the radios.
    ''' </summary>
    Private m_ConnectionType As ConnectionTypes
    ''' <summary>
    ''' Every table FillTablesList found, across all selected catalogs. LoadTables resolves the
    ''' selected list entries back to these objects by canonical name.
    ''' </summary>
    Private m_Tables As DatabaseClasses.TableCollection
    ''' <summary>
    ''' Distinct catalogs of the imported tables, rebuilt at the end of LoadTables.
    ''' </summary>
    Private m_Catalogs As ArrayList
    ''' <summary>
    ''' Holds the DSN text for ODBC and the server text otherwise, taken from whichever builder ran
    ''' last.
    ''' </summary>
    Private m_DisplayServer As String
    ''' <summary>
    ''' Only the tables the user selected, each with a schema and a connection attached by
    ''' LoadTables.
    ''' </summary>
    Private m_SelectedTables As DatabaseClasses.TableCollection
    ''' <summary>
    ''' Starts True on load and becomes False only in the cancel handler.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Unfiltered canonical names of every table found. btnApply and btnShowAllTables rebuild the
    ''' list box from this list, so filtering never loses names.
    ''' </summary>
    Private m_OrigTablesList As ArrayList
    ''' <summary>
    ''' Replaced by each GetPKFKRelationships call in LoadTables.
    ''' </summary>
    Private m_PKFKReferences As DataTable

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Resets the result fields before the wizard shows. It subscribes to Dbf's two events at
    ''' runtime, so choosing a saved entry fills the fields and the add button saves the current
    ''' fields.
    ''' </summary>
    Private Sub DatabaseWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFinalMessage.Visible = True
        lblFinalMessage.Text = ""
        m_SelectedTables = New DatabaseClasses.TableCollection
        m_Status = True
        m_Catalogs = New ArrayList
        m_DisplayServer = ""
        m_OrigTablesList = New ArrayList

        ' Toggled once here. The click and GotFocus handlers below toggle it again only while its
        ' Height is above 50.
        ddFavs.SwitchStatus()

        'Add EventHandlers
        AddHandler Dbf.AddButtonClicked, AddressOf DropDownPanel_Add
        AddHandler Dbf.DBFavorites_ItemSelected, AddressOf DBFavorites_ItemSelected
    End Sub

#End Region

#Region "Form Properties"

    ''' <summary>
    ''' With several catalogs selected, each catalog's loop in LoadTables overwrites this value, so
    ''' it ends holding the last catalog's result.
    ''' </summary>
    Public Property PKFKReferences() As DataTable
        Get
            Return m_PKFKReferences
        End Get
        Set(ByVal Value As DataTable)
            m_PKFKReferences = Value
        End Set
    End Property
    ''' <summary>
    ''' Lets the caller tell a cancelled wizard from one that reached the end.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    ''' <summary>
    ''' For example, ODBC with DSN "Sales" yields "Sales", while MSSQL with server "db01" yields
    ''' "db01".
    ''' </summary>
    Public ReadOnly Property DisplayServer() As String
        Get
            Return m_DisplayServer
        End Get
    End Property
    ''' <summary>
    ''' LoadTables clears and refills this same ArrayList instance, so a reference taken earlier
    ''' sees the new contents.
    ''' </summary>
    Public ReadOnly Property Catalogs() As ArrayList
        Get
            Return m_Catalogs
        End Get
    End Property
    ''' <summary>
    ''' True maps to MultiExtended (Shift and Ctrl ranges). Reading back any mode other than
    ''' MultiExtended, including MultiSimple, gives False.
    ''' </summary>
    Public Property TableMultiSelect() As Boolean
        Get
            If Me.lstTables.SelectionMode = SelectionMode.MultiExtended Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.lstTables.SelectionMode = SelectionMode.MultiExtended
            Else
                Me.lstTables.SelectionMode = SelectionMode.One
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter clears all five radios before checking one, so exactly one ends up checked. Each
    ''' Checked change raises that radio's CheckedChanged handler, which may fill a default date
    ''' format.
    ''' </summary>
    Public Property ConnectionType() As ConnectionTypes
        Get
            Return m_ConnectionType
        End Get
        Set(ByVal Value As ConnectionTypes)
            m_ConnectionType = Value
            rdoOLEDB.Checked = False
            rdoODBC.Checked = False
            rdoMSSQL.Checked = False
            rdoOracle.Checked = False
            rdoMySQL.Checked = False
            Select Case m_ConnectionType
                Case ConnectionTypes.Oledb
                    rdoOLEDB.Checked = True
                Case ConnectionTypes.Odbc
                    rdoODBC.Checked = True
                Case ConnectionTypes.MsSql
                    rdoMSSQL.Checked = True
                Case ConnectionTypes.Oracle
                    rdoOracle.Checked = True
                Case ConnectionTypes.MySQL
                    rdoMySQL.Checked = True
                ' Unknown values check the ODBC radio, but m_ConnectionType keeps the value that
                ' was passed in.
                Case Else
                    rdoODBC.Checked = True
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Setting this does not touch the radios or fields. The next ConnectionInfoPage or
    ''' FillTablesList run overwrites it from the fields.
    ''' </summary>
    Public Property ConnectString() As String
        Get
            Return m_ConnectString
        End Get
        Set(ByVal Value As String)
            m_ConnectString = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the selected subset filled by LoadTables, not the full m_Tables listing.
    ''' </summary>
    Public ReadOnly Property Tables() As DatabaseClasses.TableCollection
        Get
            Return m_SelectedTables
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Copies a saved entry into the fields. Driver, server and catalog are written only when their
    ''' controls are visible for the current type, so hidden fields stay blank. A Nothing value
    ''' leaves the existing text as it is.
    ''' </summary>
    Public Sub DBFavorites_ItemSelected(ByVal co As DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject)
        If co Is Nothing Then
            Exit Sub
        End If

        ' Visibility here comes from HideShowScreenElements, which ran when the type page closed.
        If cboDrivers.Visible Then
            If Not co.Driver Is Nothing Then
                cboDrivers.Text = co.Driver
            End If
        End If
        If txtServer.Visible Then
            If Not co.Server Is Nothing Then
                txtServer.Text = co.Server
            End If
        End If
        If txtCatalog.Visible Then
            If Not co.Catalog Is Nothing Then
                txtCatalog.Text = co.Catalog
            End If
        End If
        If Not co.UserName Is Nothing Then
            txtUserName.Text = co.UserName
        End If
        If Not co.Password Is Nothing Then
            txtPassword.Text = co.Password
        End If
        If Not co.OtherParams Is Nothing Then
            txtOtherParams.Text = co.OtherParams
        End If

        ' Toggles the panel after the fields are filled.
        ddFavs.SwitchStatus()

    End Sub
    ''' <summary>
    ''' Builds a new object from the checked radio and the fields, using the same visibility rules
    ''' as DBFavorites_ItemSelected. It then asks for a name and hands the object to Dbf only if the
    ''' naming dialog reports success.
    ''' </summary>
    Public Sub DropDownPanel_Add()

        'Build a Connection Object
        Dim co As New DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject

        ' Each test below overwrites ConnectionType when its radio is checked, so the last checked
        ' radio in this order decides the value.
        If rdoOLEDB.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oledb
        End If

        If Me.rdoODBC.Checked = True Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Odbc
        End If

        If rdoMSSQL.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MsSql
        End If

        If rdoOracle.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oracle
        End If

        If rdoMySQL.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MySQL
        End If

        ' Hidden fields are not copied, so the object keeps its own defaults for them.
        If txtServer.Visible Then
            co.Server = txtServer.Text
        End If

        If txtCatalog.Visible Then
            co.Catalog = txtCatalog.Text
        End If

        co.UserName = txtUserName.Text
        co.Password = txtPassword.Text

        If cboDrivers.Visible Then
            co.Driver = cboDrivers.Text
        End If

        co.OtherParams = txtOtherParams.Text
        ' The returned string is not used here.
        co.BuildConnectString()

        'Ask the User for a Name for the Connection
        Dim RdmsFavoriteDbName As New GetFavoriteDBName
        ' For the server-based types the suggestion is the server plus " - catalog". For example,
        ' "db01" with catalog " Sales " gives "db01 - Sales", and a blank catalog gives "db01".
        ' ODBC suggests the DSN text. MySQL matches no case, so no suggestion is assigned.
        Select Case co.ConnectionType
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oledb, DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MsSql, DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oracle, DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.SQLite
                RdmsFavoriteDbName.FavoriteDbName = txtServer.Text + IIf(txtCatalog.Text.Trim() <> "", " - " + txtCatalog.Text.Trim(), "")
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Odbc
                RdmsFavoriteDbName.FavoriteDbName = cboDrivers.Text
        End Select

        ' Shown modally, so the name is read only after the user closes the dialog.
        RdmsFavoriteDbName.ShowDialog()

        'Add the Connection Object to the DropDownPanel
        If RdmsFavoriteDbName.Status Then
            co.ConnectionName = RdmsFavoriteDbName.FavoriteDbName
            Dbf.Add(co)
        End If

    End Sub
    ''' <summary>
    ''' Runs when leaving the type page. It sets field visibility for the chosen type, then refills
    ''' cboDrivers with DSN names for ODBC or provider names for OLE DB; other types leave the combo
    ''' empty. Exceptions are caught without a message, so a failed listing leaves the combo empty
    ''' or partly filled, and navigation continues.
    ''' </summary>
    Private Sub DBTypePage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles DBTypePage.CloseFromNext

        'Variables
        Dim dr As DataRow
        Dim ODBC As DatabaseClasses.ODBCHelper
        Dim OLEDB As DatabaseClasses.OLEDBHelper
        ' Stays True when neither ODBC nor OLE DB is checked, since no listing runs.
        Dim Success As Boolean = True

        'Hide and Show necessary fields
        HideShowScreenElements()

        'Clear the drivers combo box
        cboDrivers.Items.Clear()

        Try

            ' Every path restores the default cursor in Finally.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Cycle through all data sources and load them into the list box.
            If rdoODBC.Checked Then
                ODBC = New DatabaseClasses.ODBCHelper
                ' When BuildDSNDataTable returns False, no rows are added.
                Success = ODBC.BuildDSNDataTable
                If Success Then
                    For Each dr In ODBC.DSNDataTable.Rows
                        ' Rows with a null DSN_NAME are skipped rather than added as empty
                        ' entries.
                        If Not IsDBNull(dr("DSN_NAME")) Then
                            cboDrivers.Items.Add(dr("DSN_NAME"))
                        End If
                    Next dr
                End If
                ODBC = Nothing
            End If

            'Cycle through all providers and load them into the list box.
            If Me.rdoOLEDB.Checked Then
                OLEDB = New DatabaseClasses.OLEDBHelper
                ' The same builder method is called, but rows are read from ProviderTable's
                ' OLEDB_PROVIDER column.
                Success = OLEDB.BuildDSNDataTable
                If Success Then
                    For Each dr In OLEDB.ProviderTable.Rows
                        If Not IsDBNull(dr("OLEDB_PROVIDER")) Then
                            cboDrivers.Items.Add(dr("OLEDB_PROVIDER"))
                        End If
                    Next dr
                End If
                ODBC = Nothing
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try


    End Sub
    ''' <summary>
    ''' Runs when leaving the connection page. It builds the connect string for the checked type,
    ''' opens a connection to prove the settings work, and lists catalogs. Any exception shows a
    ''' message and sets e.Page back to ConnectionInfoPage, which keeps the user on this page. The
    ''' connection is closed in Finally on both paths.
    ''' </summary>
    Private Sub ConnectionInfoPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles ConnectionInfoPage.CloseFromNext
        Dim ConnectString, Catalog As String
        Dim dbi As DatabaseClasses.DBInstance = Nothing
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Stays empty if no radio is checked, and the connection attempt then runs with an
            ' empty string.
            ConnectString = ""
            'Build a connect string based on what the user has selected
            If rdoOLEDB.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                ConnectString = BuildOLEDBConnectString()
            End If
            If rdoODBC.Checked Then
                m_ConnectionType = ConnectionTypes.Odbc
                ConnectString = BuildODBCConnectString()
            End If
            If rdoMSSQL.Checked Then
                m_ConnectionType = ConnectionTypes.MsSql
                ConnectString = BuildMSSQLConnectString()
            End If
            If rdoOracle.Checked Then
                m_ConnectionType = ConnectionTypes.Oracle
                ConnectString = BuildOracleConnectString()
            End If
            If rdoMySQL.Checked Then
                m_ConnectionType = ConnectionTypes.MySQL
                ConnectString = BuildMySQLConnectString()
            End If

            ' Stored before connecting, so the property holds the string even when Connect fails.
            m_ConnectString = ConnectString

            'Try to connect to the User's database
            dbi = New DatabaseClasses.DBInstance(ConnectString, m_ConnectionType)
            dbi.Connect()
            ' Copies the current fields into dbi.Connection right after it connects.
            CreateConnectionObject(dbi)

            lstCatalogs.Items.Clear()
            ' The blank first entry stands for no catalog. When it is used, txtCatalog becomes
            ' empty, so the builders leave Initial Catalog out.
            lstCatalogs.Items.Add("") 'Default
            'Get a list of catalogs
            If Not dbi.Databases Is Nothing Then
                For Each Catalog In dbi.Databases
                    lstCatalogs.Items.Add(Catalog)
                Next Catalog
            End If

            'Check to see if only one Catalog was found
            If lstCatalogs.ItemCount() = 1 Then
                lstCatalogs.SelectedIndex = 0
                FillTablesList()
                e.Page = SelectTablesPage
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.bsOK, bsMsgBox.MsgBoxStyle.bsError, "Error")
            e.Page = ConnectionInfoPage
        Finally
            If Not dbi Is Nothing Then
                dbi.Close()
            End If
            dbi = Nothing
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Prefills the wizard from a saved object. The date format is set before the ConnectionType
    ''' property, so the CheckedChanged handlers see a non-empty value and keep it. They fill a
    ''' default only when the saved format is empty.
    ''' </summary>
    Public Sub LoadFromConnectionObject(ByVal conn As ConnectionObject)
        m_ConnectionType = conn.ConnectionType
        ' Takes the saved object's own connect string rather than rebuilding one from the fields.
        m_ConnectString = conn.BuildConnectString

        ' Only ODBC and OLE DB use the driver combo, so other types clear it.
        If m_ConnectionType = ConnectionTypes.Odbc Or m_ConnectionType = ConnectionTypes.Oledb Then
            cboDrivers.Text = conn.Driver
        Else
            cboDrivers.Text = ""
        End If
        txtServer.Text = conn.Server 'DRIVER=
        txtUserName.Text = conn.UserName 'UID=
        txtPassword.Text = conn.Password 'PWD=
        txtCatalog.Text = conn.Catalog 'Database=
        txtOtherParams.Text = conn.OtherParams
        cboDBDateFormat.EditValue = conn.DefaultDateFormat
        ' Goes through the property rather than the field, so the radios are updated as well.
        ConnectionType = conn.ConnectionType

    End Sub
    ''' <summary>
    ''' Starts from all fields visible, then hides the driver for MSSQL, Oracle and MySQL, and the
    ''' server for ODBC; OLE DB shows both. Hidden controls are also emptied, because
    ''' CreateConnectionObject and ConnectionObject copy every field whatever its visibility.
    ''' </summary>
    Private Sub HideShowScreenElements()
        'Hide Fields
        lblServer.Visible = True
        txtServer.Visible = True
        lblDriver.Visible = True
        cboDrivers.Visible = True

        If rdoMSSQL.Checked Then
            lblDriver.Visible = False
            cboDrivers.Visible = False
            cboDrivers.Text = ""
        End If
        If rdoODBC.Checked Then
            lblServer.Visible = False
            txtServer.Visible = False
            txtServer.Text = ""
        End If

        If rdoOracle.Checked Then
            lblDriver.Visible = False
            cboDrivers.Visible = False
            cboDrivers.Text = ""
        End If
        If rdoMySQL.Checked Then
            lblDriver.Visible = False
            cboDrivers.Visible = False
            cboDrivers.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Catalog is not used. Blank or whitespace-only fields are omitted, and non-blank values are
    ''' appended untrimmed. For example, DSN "Sales", user "u1", password "p1" and other "Timeout=5"
    ''' give "DSN=Sales;uid=u1;pwd=p1;Timeout=5".
    ''' </summary>
    Private Function BuildODBCConnectString() As String
        Dim ConnectString As String
        ConnectString = "DSN=" & cboDrivers.Text 'DSN
        m_DisplayServer = cboDrivers.Text
        If Not txtUserName.Text Is Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";uid=" & txtUserName.Text
        End If
        If Not txtPassword.Text Is Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";pwd=" & txtPassword.Text
        End If
        ' Extra parameters are appended as typed after a semicolon, so they must already be in
        ' key=value form separated by semicolons.
        If Not txtOtherParams.Text Is Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Others As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Others
        End If
        Return ConnectString
    End Function
    ''' <summary>
    ''' Provider and Data Source are always written, even when empty, so blank fields give
    ''' "Provider=;Data Source=". Provider "X", server "srv" and catalog "Sales" give
    ''' "Provider=X;Data Source=srv;Initial Catalog=Sales".
    ''' </summary>
    Private Function BuildOLEDBConnectString() As String
        Dim ConnectString As String = ""
        Try
            ConnectString = cboDrivers.Text 'PROVIDER
        Catch ex As Exception
        End Try
        ' Guards the concatenation below when the combo returns Nothing or reading it threw.
        If ConnectString Is Nothing Then
            ConnectString = ""
        End If
        ConnectString = "Provider=" & ConnectString
        ConnectString = ConnectString & ";Data Source=" & txtServer.Text 'Data Source
        m_DisplayServer = txtServer.Text
        If Not txtUserName.Text Is Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text 'User ID
        End If
        If Not txtPassword.Text Is Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text 'Password
        End If
        If Not txtCatalog.Text Is Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Initial Catalog=" & txtCatalog.Text 'Catalog
        End If
        If Not txtOtherParams.Text Is Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Others As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Others
        End If
        Return ConnectString
    End Function
    ''' <summary>
    ''' Same keys as the OLE DB builder without Provider. Data Source is always present; user,
    ''' password, catalog and extras appear only when non-blank.
    ''' </summary>
    Private Function BuildMSSQLConnectString() As String
        Dim ConnectString As String = ""
        ConnectString = "Data Source=" & txtServer.Text 'Data Source
        m_DisplayServer = txtServer.Text
        If Not txtUserName.Text Is Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text 'User ID
        End If
        If Not txtPassword.Text Is Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text 'Password
        End If
        If Not txtCatalog.Text Is Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Initial Catalog=" & txtCatalog.Text 'Catalog
        End If
        If Not txtOtherParams.Text Is Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Others As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Others
        End If
        Return ConnectString
    End Function
    ''' <summary>
    ''' Uses exactly the same key set and order as the MSSQL builder.
    ''' </summary>
    Private Function BuildMySQLConnectString() As String
        Dim ConnectString As String = ""
        ConnectString = "Data Source=" & txtServer.Text 'Data Source
        m_DisplayServer = txtServer.Text
        If Not txtUserName.Text Is Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text 'User ID
        End If
        If Not txtPassword.Text Is Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text 'Password
        End If
        If Not txtCatalog.Text Is Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Initial Catalog=" & txtCatalog.Text 'Catalog
        End If
        If Not txtOtherParams.Text Is Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Others As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Others
        End If
        Return ConnectString
    End Function
    ''' <summary>
    ''' There is no Initial Catalog key, so the catalog text never changes an Oracle connect string,
    ''' even inside the catalog loops.
    ''' </summary>
    Private Function BuildOracleConnectString() As String
        Dim ConnectString As String = ""
        ConnectString = "Data Source=" & txtServer.Text 'Data Source
        m_DisplayServer = txtServer.Text
        If Not txtUserName.Text Is Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text 'User ID
        End If
        If Not txtPassword.Text Is Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text 'Password
        End If
        If Not txtOtherParams.Text Is Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Others As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Others
        End If
        Return ConnectString
    End Function
    ''' <summary>
    ''' Shows the string the current fields would produce. The builders also update m_DisplayServer
    ''' as a side effect. With no radio checked, an empty message is shown.
    ''' </summary>
    Private Sub btnViewConnectString_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnViewConnectString.LinkClicked
        Dim ConnectString As String = ""
        If rdoOLEDB.Checked Then
            ConnectString = BuildOLEDBConnectString()
        End If
        If rdoODBC.Checked Then
            ConnectString = BuildODBCConnectString()
        End If
        If rdoMSSQL.Checked Then
            ConnectString = BuildMSSQLConnectString()
        End If
        If rdoOracle.Checked Then
            ConnectString = BuildOracleConnectString()
        End If
        If rdoMySQL.Checked Then
            ConnectString = BuildMySQLConnectString()
        End If
        ' Keeps the message box from receiving Nothing.
        If ConnectString Is Nothing Then
            ConnectString = ""
        End If
        bsMessageBox(ConnectString, bsMsgBox.Buttons.bsOK, bsMsgBox.MsgBoxStyle.bsData, "Connect String")
    End Sub

    ''' <summary>
    ''' Makes sure dbConn.Connection exists, then overwrites every field from the form. Callers run
    ''' it right after each Connect, so the connection mirrors the fields in use at that moment,
    ''' including the catalog the loops wrote into txtCatalog. A Nothing argument does nothing.
    ''' </summary>
    Private Sub CreateConnectionObject(ByRef dbConn As DatabaseClasses.DBInstance)
        If dbConn Is Nothing Then
        Else
            If dbConn.Connection Is Nothing Then
                dbConn.Connection = New ConnectionObject
            End If
            dbConn.Connection.ConnectionType = m_ConnectionType
            dbConn.Connection.Driver = cboDrivers.Text
            dbConn.Connection.Server = txtServer.Text
            dbConn.Connection.Catalog = txtCatalog.Text
            dbConn.Connection.UserName = txtUserName.Text
            dbConn.Connection.Password = txtPassword.Text
            dbConn.Connection.OtherParams = txtOtherParams.Text
            dbConn.Connection.DefaultDateFormat = cboDBDateFormat.EditValue
        End If
    End Sub

    ''' <summary>
    ''' Builds a new object from the current fields without connecting. The type comes from
    ''' m_ConnectionType, which reflects the last connect-string build or the ConnectionType setter,
    ''' not necessarily the radio checked now.
    ''' </summary>
    Function ConnectionObject() As ConnectionObject
        Dim dbConn As New ConnectionObject
        dbConn.ConnectionType = m_ConnectionType
        dbConn.Driver = cboDrivers.Text
        dbConn.Server = txtServer.Text
        dbConn.Catalog = txtCatalog.Text
        dbConn.UserName = txtUserName.Text
        dbConn.Password = txtPassword.Text
        dbConn.OtherParams = txtOtherParams.Text
        dbConn.DefaultDateFormat = cboDBDateFormat.EditValue

        Return dbConn
    End Function

    ''' <summary>
    ''' Clicking the page background collapses the panel using the same Height rule as the GotFocus
    ''' handlers.
    ''' </summary>
    Private Sub ConnectionInfoPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectionInfoPage.Click
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    ''' <summary>
    ''' Moves focus to the list so the keyboard works on it at once.
    ''' </summary>
    Private Sub SelectDBPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectDBPage.ShowFromNext
        Me.lstCatalogs.Select()
    End Sub
    Private Sub SelectTablesPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectTablesPage.ShowFromNext
        Me.lstTables.Select()
    End Sub
    ''' <summary>
    ''' The only place Status becomes False.
    ''' </summary>
    Private Sub Wizard1_CloseFromCancel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Wizard1.CloseFromCancel
        m_Status = False
    End Sub
    ''' <summary>
    ''' Leaving the catalog page lists tables for whatever catalogs are selected.
    ''' </summary>
    Private Sub SelectDBPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles SelectDBPage.CloseFromNext
        FillTablesList()
    End Sub
    ''' <summary>
    ''' Rebuilds the connect string, then lists tables into lstTables, m_Tables, m_OrigTablesList
    ''' and the count label. MSSQL and OLE DB put the catalog into the connect string, so they open
    ''' a separate connection per selected catalog. Other types use one connection. Errors show a
    ''' message and leave the list as far as it got.
    ''' </summary>
    Private Sub FillTablesList()
        Dim ConnectString, Catalog As String
        Dim dbi As DatabaseClasses.DBInstance = Nothing
        Dim Results(), TableName As String
        Dim x, ResultCount, ResultIndex As Integer
        Dim dtb As DatabaseClasses.TableCollection, tco As DatabaseClasses.TableObject

        TableName = ""
        ResultCount = 0
        ConnectString = ""

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Clear the form first
            lstTables.BeginUpdate()
            ' Cleared before listing, so filtering later works only on the latest listing.
            If m_OrigTablesList Is Nothing Then
                m_OrigTablesList = New ArrayList
            End If
            m_OrigTablesList.Clear()

            'Build a connect string based on what the user has selected
            If rdoOLEDB.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                ConnectString = BuildOLEDBConnectString()
            End If
            If rdoODBC.Checked Then
                m_ConnectionType = ConnectionTypes.Odbc
                ConnectString = BuildODBCConnectString()
            End If
            If rdoMSSQL.Checked Then
                m_ConnectionType = ConnectionTypes.MsSql
                ConnectString = BuildMSSQLConnectString()
            End If
            If rdoOracle.Checked Then
                m_ConnectionType = ConnectionTypes.Oracle
                ConnectString = BuildOracleConnectString()
            End If
            If rdoMySQL.Checked Then
                m_ConnectionType = ConnectionTypes.MySQL
                ConnectString = BuildMySQLConnectString()
            End If

            m_ConnectString = ConnectString

            'Create the Tables Collection
            If m_Tables Is Nothing Then
                m_Tables = New DatabaseClasses.TableCollection
            Else
                m_Tables.Clear()
            End If

            ' Or is not short-circuit here, but both operands are plain comparisons, so the result
            ' is the same.
            If m_ConnectionType = ConnectionTypes.MsSql Or m_ConnectionType = ConnectionTypes.Oledb Then
                'Connection needs to be created on each catalog

                Me.lstTables.Items.Clear()
                'Get a list of tables for each selected catalog
                For Each x In lstCatalogs.SelectedIndices
                    Catalog = lstCatalogs.Items(x)
                    ' The builder reads txtCatalog, so it must be set before the builder runs.
                    ' After the loop the box holds the last selected catalog.
                    txtCatalog.Text = Catalog

                    'Create a new connect string for the current catalog
                    If m_ConnectionType = ConnectionTypes.MsSql Then
                        ConnectString = BuildMSSQLConnectString()
                    End If
                    If m_ConnectionType = ConnectionTypes.Oledb Then
                        ConnectString = BuildOLEDBConnectString()
                    End If

                    'Connect to the database
                    If Not dbi Is Nothing Then
                        dbi.Close()
                    End If
                    dbi = New DatabaseClasses.DBInstance(ConnectString, m_ConnectionType)
                    dbi.Connect()
                    CreateConnectionObject(dbi)

                    'Get a list of tables for the current catalog
                    dtb = dbi.GetTables("*")
                    If Not dtb Is Nothing Then
                        ' ResultIndex restarts at 0 for each catalog, while ResultCount keeps
                        ' growing. For example, 3 tables in one catalog and 5 in the next show
                        ' "Count: 8".
                        ReDim Results(dtb.Count - 1)
                        ResultIndex = 0
                        For Each tco In dtb
                            If Not tco Is Nothing Then
                                Results(ResultIndex) = tco.CanonicalTableName
                                ResultIndex = ResultIndex + 1
                                ResultCount = ResultCount + 1
                                m_OrigTablesList.Add(tco.CanonicalTableName)
                            End If
                            ' Entries are added to m_Tables, which spans all catalogs, so
                            ' LoadTables can find them by name later.
                            m_Tables.Add(tco)
                        Next tco
                        lstTables.Items.AddRange(Results)
                        lblTableCount.Text = "Count: " + CStr(ResultCount)
                    End If
                Next x

            Else
                'Connection doesn't need to be created on each catalog

                dbi = New DatabaseClasses.DBInstance(ConnectString, m_ConnectionType)
                'Try to connect to the User's database
                dbi.Connect()
                CreateConnectionObject(dbi)

                lstTables.Items.Clear()
                'Get a list of tables
                m_Tables = dbi.GetTables("*")
                If Not m_Tables Is Nothing Then
                    ReDim Results(m_Tables.Count - 1)
                    If Not m_Tables Is Nothing Then
                        For Each tco In m_Tables
                            If Not tco Is Nothing Then
                                Results(ResultCount) = tco.CanonicalTableName
                                ResultCount = ResultCount + 1
                                m_OrigTablesList.Add(tco.CanonicalTableName)
                            End If
                        Next tco
                        lstTables.Items.AddRange(Results)
                        lblTableCount.Text = "Count: " + CStr(ResultCount)
                    End If
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.bsOK, bsMsgBox.MsgBoxStyle.bsError, "Error")
        Finally
            ' Pairs with BeginUpdate so the list redraws even after an error.
            lstTables.EndUpdate()
            If Not dbi Is Nothing Then
                dbi.Close()
            End If
            dbi = Nothing
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Showing the last page starts the import automatically; no button is involved.
    ''' </summary>
    Private Sub FinishedPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinishedPage.ShowFromNext
        LoadTables()
    End Sub
    ''' <summary>
    ''' Resolves the selected list entries back to table objects. For each connection it loads every
    ''' table's schema, sets default aggregations, attaches a cloned connection, and advances the
    ''' progress bar; it then loads key relationships and the catalog list. Errors are reported in
    ''' lblFinalMessage rather than a message box.
    ''' </summary>
    Private Sub LoadTables()
        Dim ConnectString As String = ""
        Dim Catalog As String
        Dim ConnectionString As String
        Dim TableCount As Integer
        Dim dbi As DatabaseClasses.DBInstance = Nothing
        Dim TableName As String = ""
        Dim newConn As ConnectionObject = Nothing
        Dim [Structure] As FileStructure = Nothing
        Dim x, TotalTableCount As Integer
        Dim CurrentPercentage As Integer = 0

        TotalTableCount = 0
        TableCount = 0
        ' Starts as a line break so the success text and "Click the Finish button" appear on
        ' separate lines.
        ConnectionString = vbNewLine

        ' Lets pending paints and the page change run before the long work starts.
        Application.DoEvents()

        'Show Progress
        Me.Progress.Position = CurrentPercentage
        lblFinalMessage.Text = "Importing Tables..."

        Try

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            If m_SelectedTables Is Nothing Then
                m_SelectedTables = New DatabaseClasses.TableCollection
            Else
                m_SelectedTables.Clear()
            End If

            'Get a list of selected tables
            Dim tco As DatabaseClasses.TableObject
            ' Only rows currently shown and selected count, so a filter that hides a table
            ' excludes it. A name not found by ItemData is skipped.
            For Each x In lstTables.SelectedIndices
                'Get the table information and store it in the
                'selected tables collection.
                TableName = CStr(lstTables.Items(x))
                tco = m_Tables.ItemData(TableName)
                If Not tco Is Nothing Then
                    m_SelectedTables.Add(tco)
                End If
            Next x

            ' Used as the percentage divisor. It is divided only when a table is processed, so a
            ' zero count never reaches the division.
            TotalTableCount = m_SelectedTables.Count

            If m_ConnectionType = ConnectionTypes.MsSql Or m_ConnectionType = ConnectionTypes.Oledb Then
                'Connection needs to be created on each catalog
                For Each x In lstCatalogs.SelectedIndices

                    Catalog = CStr(lstCatalogs.Items(x))
                    txtCatalog.Text = Catalog

                    'Build the ConnectString and Create the newConn for the current catalog
                    If m_ConnectionType = ConnectionTypes.MsSql Then
                        ConnectString = BuildMSSQLConnectString()
                    End If
                    If m_ConnectionType = ConnectionTypes.Oledb Then
                        ConnectString = BuildOLEDBConnectString()
                    End If

                    'Connect to the database
                    dbi = New DatabaseClasses.DBInstance(ConnectString, m_ConnectionType)
                    'Try to connect to the User's database
                    dbi.Connect()
                    CreateConnectionObject(dbi)

                    ' Collects the names of all selected tables, from every catalog, for the key
                    ' query. Schemas are loaded only for tables whose Catalog equals the current
                    ' catalog.
                    Dim TableNames2 As New ArrayList
                    For Each tco In m_SelectedTables
                        If Not tco Is Nothing Then
                            TableNames2.Add(tco.TableName)
                            'If the current table is part of this Catalog add it to the list
                            If tco.Catalog = lstCatalogs.Items(x) Then
                                'Add Table
                                lblLoadingMessage.Text = "Loading: " + tco.CanonicalTableName
                                ' Each table gets its own Clone of the connection details for the
                                ' catalog it was loaded from.
                                newConn = dbi.Connection.Clone()
                                tco.OriginalConnection = newConn
                                tco.FileStructure = dbi.GetTableSchema(tco.CanonicalTableName)
                                For Each [Structure] In tco.FileStructure
                                    ' Numeric columns default to SUM and all other generic types
                                    ' to GROUP.
                                    If [Structure].GetGenericDataType = FileStructure.GenericDataTypes.Number Then
                                        [Structure].DefaultAggregation = FileStructure.DefaultAggrFunctions.SUM
                                    Else
                                        [Structure].DefaultAggregation = FileStructure.DefaultAggrFunctions.GROUP
                                    End If
                                Next [Structure]
                                TableCount = TableCount + 1

                                'Show Progress
                                CurrentPercentage = CInt(Math.Abs((TableCount / TotalTableCount) * 100))
                                ' With 8 tables, the third gives CInt(37.5) = 38, because CInt
                                ' rounds halves to the even value. Fewer than 20 selected tables
                                ' adds a 100 ms pause per table; 20 or more run without pauses.
                                If TotalTableCount < 20 Then
                                    System.Threading.Thread.Sleep(100)
                                End If
                                Me.Progress.Position = CurrentPercentage
                                Application.DoEvents()
                            End If
                        End If
                    Next tco

                    'Show Progress
                    Me.Progress.Position = 95
                    ' The bar is set to 95 before the key query, which reports no progress of its
                    ' own.
                    lblLoadingMessage.Text = "Loading Primary / Foreign Key References"
                    Application.DoEvents()

                    'Get the primary / foreign key references.
                    Me.PKFKReferences = dbi.GetPKFKRelationships(TableNames2)

                    ' Closed at the end of each catalog so the next one opens a fresh connection.
                    If Not dbi Is Nothing Then
                        dbi.Close()
                    End If
                    dbi = Nothing

                Next x

            Else
                'Connection doesn't need to be created on each catalog
                dbi = New DatabaseClasses.DBInstance(m_ConnectString, m_ConnectionType)
                'Try to connect to the User's database
                dbi.Connect()
                ' Uses m_ConnectString from FillTablesList rather than rebuilding it from the
                ' fields.
                CreateConnectionObject(dbi)

                ' A single connection covers every selected table here, so no catalog match is
                ' checked.
                Dim TableNames2 As New ArrayList
                For Each tco In m_SelectedTables
                    If Not tco Is Nothing Then
                        TableNames2.Add(tco.TableName)
                        'Add Table
                        lblLoadingMessage.Text = "Loading: " + tco.CanonicalTableName
                        newConn = dbi.Connection.Clone()
                        tco.OriginalConnection = newConn
                        tco.FileStructure = dbi.GetTableSchema(tco.CanonicalTableName)
                        For Each [Structure] In tco.FileStructure
                            If [Structure].GetGenericDataType = FileStructure.GenericDataTypes.Number Then
                                [Structure].DefaultAggregation = FileStructure.DefaultAggrFunctions.SUM
                            Else
                                [Structure].DefaultAggregation = FileStructure.DefaultAggrFunctions.GROUP
                            End If
                        Next [Structure]
                        TableCount = TableCount + 1

                        'Show Progress
                        CurrentPercentage = CInt(Math.Abs((TableCount / TotalTableCount) * 100))
                        If TotalTableCount < 20 Then
                            System.Threading.Thread.Sleep(100)
                        End If
                        Me.Progress.Position = CurrentPercentage
                        Application.DoEvents()
                    End If
                Next tco

                'Show Progress
                Me.Progress.Position = 95
                lblLoadingMessage.Text = "Loading Primary / Foreign Key References"
                Application.DoEvents()

                'Get the primary / foreign key references.
                Me.PKFKReferences = dbi.GetPKFKRelationships(TableNames2)

                If Not dbi Is Nothing Then
                    dbi.Close()
                End If
                dbi = Nothing
            End If

            ' Reached only when every connection and query succeeded.
            lblLoadingMessage.Text = "Complete!"
            CurrentPercentage = 100
            'Show Progress
            Me.Progress.Position = CurrentPercentage
            Application.DoEvents()
            'Create a list of selected catalogs
            If m_Catalogs Is Nothing Then
                m_Catalogs = New ArrayList
            Else
                m_Catalogs.Clear()
            End If
            Dim sob As DatabaseClasses.TableObject
            For Each sob In m_SelectedTables
                If m_Catalogs.IndexOf(sob.Catalog) = -1 Then
                    m_Catalogs.Add(sob.Catalog)
                End If
            Next sob
            lblFinalMessage.Visible = True
            ' TableCount counts tables whose schema was loaded. In the catalog branch, a selected
            ' table whose Catalog matched no selected catalog is left out.
            lblFinalMessage.Text = "Tables have been successfully imported... [Count: " + CStr(TableCount) + "]" + ConnectionString
            lblFinalMessage.Text = lblFinalMessage.Text + "Click the Finish button to continue..."

        Catch ex As Exception
            ' Whatever was loaded before the failure stays in m_SelectedTables and on the progress
            ' bar.
            lblFinalMessage.Text = "Error Occurred: " & vbCrLf & ex.Message

        Finally
            CurrentPercentage = 100

            ' Closes a connection left open when an exception interrupted either branch.
            If Not dbi Is Nothing Then
                dbi.Close()
            End If
            dbi = Nothing
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Filters the unfiltered names with the VB Like operator: "*" matches any run, "?" one
    ''' character and "#" one digit. For example, "Cust*" keeps "Customers" and "Customer2". Case
    ''' sensitivity follows the file's Option Compare setting.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim Table As String = ""
        Dim ResultCount As Integer = 0
        Dim Results() As String = Nothing
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            lstTables.BeginUpdate()

            'If the user's filter criteria is blank, use all.
            If txtFilter.Text.Trim = "" Then
                txtFilter.Text = "*"
            End If

            If Not m_OrigTablesList Is Nothing Then

                lstTables.Items.Clear()
                For Each Table In m_OrigTablesList
                    If Table Like txtFilter.Text Then
                        ' Grows by one slot per match. With no matches Results stays Nothing, so
                        ' AddRange is skipped and the count shows 0.
                        ReDim Preserve Results(ResultCount)
                        Results(ResultCount) = Table
                        ResultCount = ResultCount + 1
                    End If
                Next Table

                If Not Results Is Nothing Then
                    lstTables.Items.AddRange(Results)
                End If

                lblTableCount.Text = "Count: " + CStr(ResultCount)
            End If

        Catch ex As Exception
            ' On error the label shows whatever the list holds at that point.
            lblTableCount.Text = "Count: " + CStr(lstTables.Items.Count)
            bsMessageBox(ex.Message, bsMsgBox.Buttons.bsOK, bsMsgBox.MsgBoxStyle.bsError, "Error")

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            lstTables.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Restores every name found, one at a time, without clearing the filter text.
    ''' </summary>
    Private Sub btnShowAllTables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowAllTables.Click
        Dim Table As String = ""
        Dim ResultCount As Integer = 0
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            lstTables.BeginUpdate()

            If Not m_OrigTablesList Is Nothing Then

                lstTables.Items.Clear()
                For Each Table In m_OrigTablesList
                    lstTables.Items.Add(Table)
                    ResultCount = ResultCount + 1
                Next Table

                lblTableCount.Text = "Count: " + CStr(ResultCount)
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            lstTables.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' This and the handlers below collapse the panel as soon as the user moves to another input,
    ''' using the same Height rule.
    ''' </summary>
    Private Sub cboDrivers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDrivers.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub txtServer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServer.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub txtUserName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub txtOtherParams_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherParams.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub txtCatalog_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCatalog.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub txtFilter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.GotFocus
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub lblDriver_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDriver.Click
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub lblOtherParams_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOtherParams.Click
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub lblPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPassword.Click
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub lblServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblServer.Click
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    Private Sub lblUsername_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUsername.Click
        'If the drop down panel is open, let's close it.
        If Me.ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If
    End Sub
    ''' <summary>
    ''' Date-format defaults are filled only when the box is empty, so a chosen or loaded format
    ''' survives switching types. CheckedChanged fires on both checking and unchecking. MSSQL, ODBC
    ''' and OLE DB use MM/dd/yyyy.
    ''' </summary>
    Private Sub rdoMSSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMSSQL.CheckedChanged
        If cboDBDateFormat.EditValue = "" Then
            cboDBDateFormat.EditValue = "MM/dd/yyyy"
        End If
    End Sub
    ''' <summary>
    ''' Oracle defaults to day, abbreviated month name and year, for example 05-Mar-2020 in the
    ''' dd-MMM-yyyy pattern.
    ''' </summary>
    Private Sub rdoOracle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOracle.CheckedChanged
        If cboDBDateFormat.EditValue = "" Then
            cboDBDateFormat.EditValue = "dd-MMM-yyyy"
        End If

    End Sub
    ''' <summary>
    ''' MySQL defaults to year first in the yyyy-MM-dd pattern.
    ''' </summary>
    Private Sub rdoMySQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMySQL.CheckedChanged
        If cboDBDateFormat.EditValue = "" Then
            cboDBDateFormat.EditValue = "yyyy-MM-dd"
        End If

    End Sub
    Private Sub rdoODBC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoODBC.CheckedChanged
        If cboDBDateFormat.EditValue = "" Then
            cboDBDateFormat.EditValue = "MM/dd/yyyy"
        End If
    End Sub
    Private Sub rdoOLEDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOLEDB.CheckedChanged
        If cboDBDateFormat.EditValue = "" Then
            cboDBDateFormat.EditValue = "MM/dd/yyyy"
        End If
    End Sub

#End Region

End Class
