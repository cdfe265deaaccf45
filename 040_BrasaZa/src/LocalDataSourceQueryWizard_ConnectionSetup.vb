' Partial form class that runs a connection wizard for six source types: OLEDB, ODBC, SQL Server,
' Oracle, Excel and Access. The radio buttons choose the type. Leaving the type page decides which
' controls show, which page comes next and which page ends the wizard, based on m_WizardType. Each
' Build*ConnectString function reads the text boxes into a provider-specific string and also sets
' m_DisplayServer as a side effect. Assigning LocalDataObject pushes a saved object back into the
' controls. The favorites events wired in Load copy a saved ConnectionObject into the controls or
' save the current controls as a new one.
Partial Public Class LocalDataSourceQueryWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Constructors "
    ''' <summary>
    ''' Defaults to a fresh data object and the LocalDataSourceQuery mode; callers wanting another
    ''' mode overwrite WizardType afterwards.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Controls already exist after InitializeComponent, so the LocalDataObject setter can be
        ' used right after construction.
        m_LocalDataObject = New DatabaseClasses.LocalDataSourceObject
        m_WizardType = WizardTypes.LocalDataSourceQuery
    End Sub

    ''' <summary>
    ''' Resets the result state every time the form loads, so a reused form starts with an empty
    ''' catalog list, a blank display server and Status True.
    ''' </summary>
    Private Sub LocalDataSourceQueryWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_Status = True

        m_Catalogs = New ArrayList
        m_DisplayServer = ""

        m_OrigTablesList = New ArrayList

        ' The same ddFavs.SwitchStatus call runs again in DBFavorites_ItemSelected after a
        ' favorite has been applied.
        ddFavs.SwitchStatus()
        ' The favorites control's Add button is routed to DropDownPanel_Add, and picking a saved
        ' item is routed to DBFavorites_ItemSelected.
        AddHandler Dbf.AddButtonClicked, AddressOf DropDownPanel_Add
        AddHandler Dbf.DBFavorites_ItemSelected, AddressOf DBFavorites_ItemSelected

    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Set the wizard type for this Dialog,then call ShowDialog
    ''' </summary>
    Public Property WizardType() As WizardTypes
        Get
            Return m_WizardType
        End Get
        Set(value As WizardTypes)
            m_WizardType = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does more than store the value: it calls LoadLocalDataObject, which selects a
    ''' radio button and refills the controls at once. A Nothing value is replaced there with a new
    ''' object, so the getter then returns a non-Nothing object.
    ''' </summary>
    Public Property LocalDataObject() As DatabaseClasses.LocalDataSourceObject
        Get
            Return m_LocalDataObject
        End Get
        Set(value As DatabaseClasses.LocalDataSourceObject)
            m_LocalDataObject = value
            LoadLocalDataObject()
        End Set
    End Property
    ''' <summary>
    ''' True or False
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    ''' <summary>
    ''' The display name for your SQL Server
    ''' </summary>
    Public ReadOnly Property DisplayServer() As String
        Get
            Return m_DisplayServer
        End Get
    End Property
    ''' <summary>
    ''' The list of database names for your database
    ''' </summary>
    Public ReadOnly Property Catalogs() As ArrayList
        Get
            Return m_Catalogs
        End Get
    End Property

    ''' <summary>
    ''' Set or Get the connection type
    ''' </summary>
    ''' <returns>ConnectionTypes</returns>
    Public Property ConnectionType() As ConnectionTypes
        Get
            Return m_ConnectionType
        End Get
        Set(value As ConnectionTypes)
            ' All six radio buttons are cleared first so exactly one ends up checked. A value with
            ' no matching case checks Excel, while m_ConnectionType keeps the value that was
            ' passed, so the getter and the screen can then disagree.
            m_ConnectionType = value
            rdoOLEDB.Checked = False
            rdoODBC.Checked = False
            rdoMSSQL.Checked = False
            rdoOracle.Checked = False
            rdoExcel.Checked = False
            rdoAccess.Checked = False

            Select Case m_ConnectionType
                Case ConnectionTypes.Oledb
                    rdoOLEDB.Checked = True
                Case ConnectionTypes.Odbc
                    rdoODBC.Checked = True
                Case ConnectionTypes.MsSql
                    rdoMSSQL.Checked = True
                Case ConnectionTypes.Oracle
                    rdoOracle.Checked = True
                Case ConnectionTypes.Excel
                    rdoExcel.Checked = True
                Case ConnectionTypes.Access
                    rdoAccess.Checked = True
                Case Else
                    rdoExcel.Checked = True
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Full connect string for the database selected
    ''' </summary>
    Public Property ConnectString() As String
        Get
            Return m_ConnectString
        End Get
        Set(value As String)
            m_ConnectString = value
        End Set
    End Property

    ''' <summary>
    ''' Copies a saved favorite into the controls. Driver, server and catalog are applied only when
    ''' their controls are visible, which HideShowScreenElements decides from the current type. Any
    ''' field that is Nothing leaves the existing text untouched.
    ''' </summary>
    Public Sub DBFavorites_ItemSelected(ByVal co As DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject)
        ' A Nothing selection returns before ddFavs.SwitchStatus, so the panel is left as it is.
        If co Is Nothing Then
            Return
        End If
        If cboDrivers.Visible Then
            If co.Driver Is Nothing = False Then
                cboDrivers.Text = co.Driver
            End If
        End If
        If txtServer.Visible Then
            If co.Server Is Nothing = False Then
                txtServer.Text = co.Server
            End If
        End If
        If txtCatalog.Visible Then
            If co.Catalog Is Nothing = False Then
                txtCatalog.Text = co.Catalog
            End If
        End If

        If co.UserName Is Nothing = False Then
            txtUserName.Text = co.UserName
        End If
        If co.Password Is Nothing = False Then
            txtPassword.Text = co.Password
        End If
        If co.OtherParams Is Nothing = False Then
            txtOtherParams.Text = co.OtherParams
        End If
        ddFavs.SwitchStatus()

    End Sub

    ''' <summary>
    ''' Packs the current controls into a new ConnectionObject and saves it as a favorite under a
    ''' name the user confirms. Only the four server types set ConnectionType; with Excel or Access
    ''' checked, the object keeps its default type.
    ''' </summary>
    Public Sub DropDownPanel_Add()


        Dim co As New DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject()

        If rdoOLEDB.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oledb
        End If
        If rdoODBC.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Odbc
        End If
        If rdoMSSQL.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MsSql
        End If
        If rdoOracle.Checked Then
            co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oracle
        End If

        ' Hidden controls are skipped, so for example an ODBC favorite never stores a server.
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
        ' The object's own connect string is built from these fields. The wizard's
        ' Build*ConnectString functions are not used here.
        co.BuildConnectString()

        ' Suggests a name for the favorite. For server "SRV01" and catalog " Sales " the
        ' suggestion is "SRV01 - Sales"; a blank catalog gives "SRV01". ODBC suggests the DSN
        ' name.
        Dim gfdb As New GetFavoriteDBName
        Select Case co.ConnectionType
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oledb
                gfdb.FavoriteDbName = txtServer.Text + IIf(txtCatalog.Text.Trim <> "", " - " + txtCatalog.Text.Trim, "")
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Odbc
                gfdb.FavoriteDbName = cboDrivers.Text
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MsSql
                gfdb.FavoriteDbName = txtServer.Text + IIf(txtCatalog.Text.Trim <> "", " - " + txtCatalog.Text.Trim, "")
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oracle
                gfdb.FavoriteDbName = txtServer.Text + IIf(txtCatalog.Text.Trim <> "", " - " + txtCatalog.Text.Trim, "")
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.LocalFiles
                gfdb.FavoriteDbName = txtServer.Text + IIf(txtCatalog.Text.Trim <> "", " - " + txtCatalog.Text.Trim, "")
            ' Custom leaves FavoriteDbName unset, so the dialog opens with whatever default it
            ' has.
            Case DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Custom
                'Do nothing If this is a 'Custom' connection object the name of the object is sent in instead of displayed name in the dropdown 
        End Select


        gfdb.ShowDialog()

        ' The favorite is stored only if the name dialog reports Status True, and it uses the name
        ' as edited there.
        If gfdb.Status Then
            co.ConnectionName = gfdb.FavoriteDbName
            Dbf.Add(co)
        End If

    End Sub

    ''' <summary>
    ''' Runs when Next is pressed on the type page. It fixes control visibility, chooses the next
    ''' page and finish page, and refills the driver list for the chosen type.
    ''' </summary>
    Private Sub DBTypePage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles DBTypePage.CloseFromNext

        Dim row As DataRow
        Dim ODBCSourceDB As DatabaseClasses.ODBCHelper
        Dim OLEDBSourceDB As DatabaseClasses.OLEDBHelper
        Dim Status As Boolean = True

        ' Must run before the page is shown so that hidden fields are cleared and cannot leak into
        ' connect strings or favorites.
        HideShowScreenElements()

        ' Clearing first stops the list from accumulating duplicates when the user goes back and
        ' presses Next again.
        cboDrivers.Items.Clear()

        ' In the GetConnection modes, Excel and Access finish on the file page. Other types finish
        ' on table selection or database selection, depending on the mode. The
        ' LocalDataSourceQuery mode marks no finish page here.
        Select Case m_WizardType
            Case WizardTypes.GetConnectionWithSelectTable
                If rdoAccess.Checked Or rdoExcel.Checked Then
                    FileConnectionPage.IsFinishPage = True
                Else
                    SelectTablesPage.IsFinishPage = True
                End If
            Case WizardTypes.GetConnectionNoSelectTable
                If rdoAccess.Checked Or rdoExcel.Checked Then
                    FileConnectionPage.IsFinishPage = True
                Else
                    SelectDBPage.IsFinishPage = True
                End If
        End Select

        If rdoExcel.Checked Or rdoAccess.Checked Then
            e.Page = FileConnectionPage
        Else
            e.Page = ConnectionInfoPage
        End If

        ' ODBC fills the list with DSN names and OLEDB fills it with provider names; rows with a
        ' null name are skipped. If BuildDSNDataTable returns False, or any exception occurs, the
        ' list stays empty and no message is shown. Finally always restores the cursor.
        Try
            Me.Cursor = Cursors.WaitCursor
            If rdoODBC.Checked Then
                ODBCSourceDB = New DatabaseClasses.ODBCHelper
                Status = ODBCSourceDB.BuildDSNDataTable
                If Status Then
                    For Each row In ODBCSourceDB.DSNDataTable.Rows
                        If Not IsDBNull(row("DSN_NAME")) Then
                            cboDrivers.Items.Add(row("DSN_NAME"))
                        End If
                    Next
                End If
                ODBCSourceDB = Nothing
            End If

            If rdoOLEDB.Checked Then
                OLEDBSourceDB = New DatabaseClasses.OLEDBHelper
                Status = OLEDBSourceDB.BuildDSNDataTable
                If Status Then
                    For Each row In OLEDBSourceDB.ProviderTable.Rows
                        If Not IsDBNull(row("OLEDB_PROVIDER")) Then
                            cboDrivers.Items.Add(row("OLEDB_PROVIDER"))
                        End If
                    Next
                End If
                OLEDBSourceDB = Nothing
            End If
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' In LocalDataSourceQuery mode, it moves to table selection without calling
    ''' SaveLocalDataObject. The other modes save first. GetConnectionWithSelectTable then moves to
    ''' tables, while GetConnectionNoSelectTable keeps the default next page.
    ''' </summary>
    Private Sub FileConnectionPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles FileConnectionPage.CloseFromNext
        Try


            If m_WizardType = WizardTypes.LocalDataSourceQuery Then
                e.Page = SelectTablesPage
                FillTablesList()
                Exit Sub
            End If

            SaveLocalDataObject()

            If m_WizardType = WizardTypes.GetConnectionWithSelectTable Then
                e.Page = SelectTablesPage
                FillTablesList()
            End If
        Catch ex As Exception
            ' On any exception the user stays on the file page and sees the message.
            e.Page = FileConnectionPage
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region " Helper Functions "
    ''' <summary>
    ''' Server and driver are made visible first, then hidden per type, so switching types never
    ''' leaves a stale hidden state. MSSQL and Oracle hide the driver and ODBC hides the server, and
    ''' each clears the hidden text. The Office-specific controls change only when Excel or Access
    ''' is checked.
    ''' </summary>
    Private Sub HideShowScreenElements()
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

        If rdoExcel.Checked Then
            chkExcelHasColumnHeaders.Visible = True
            chkReadIntermixedColumnsAsText.Visible = True
            lblDatabasePassword.Visible = False
            txtAccessDatabasePassword.Visible = False
        End If

        If rdoAccess.Checked Then
            chkExcelHasColumnHeaders.Visible = False
            chkReadIntermixedColumnsAsText.Visible = False
            lblDatabasePassword.Visible = True
            txtAccessDatabasePassword.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Builds a DSN string, skipping blank or whitespace-only fields but appending non-blank ones
    ''' untrimmed. For DSN "Sales", user "user1", an empty password and params "Timeout=5", it
    ''' returns "DSN=Sales;uid=user1;Timeout=5". The DSN becomes the display server.
    ''' </summary>
    Private Function BuildODBCConnectString() As String
        Dim ConnectString As String = "DSN=" & cboDrivers.Text
        m_DisplayServer = cboDrivers.Text

        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString &= ";uid=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString &= ";pwd=" & txtPassword.Text
        End If
        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Params As String = txtOtherParams.Text
            ConnectString &= ";" & Params
        End If
        Return ConnectString
    End Function

    ''' <summary>
    ''' Provider and Data Source are always written, even when empty, while user, password, catalog
    ''' and extra parameters are appended only when non-blank. With provider P, server S and catalog
    ''' C the result is "Provider=P;Data Source=S;Initial Catalog=C".
    ''' </summary>
    Private Function BuildOLEDBConnectString() As String
        Dim Provider As String = ""
        Try
            Provider = cboDrivers.Text
        Catch ex As Exception
        End Try
        If Provider Is Nothing Then
            Provider = ""
        End If

        Dim ConnectString As String
        ConnectString = "Provider=" & Provider
        ConnectString = ConnectString & ";Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text


        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text
        End If
        If txtCatalog.Text IsNot Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Initial Catalog=" & txtCatalog.Text
        End If

        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Params As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Params
        End If
        Return ConnectString
    End Function

    ''' <summary>
    ''' Office index 0 selects Jet 4.0 with "Excel 8.0". Any other index, including -1 when nothing
    ''' is selected, selects ACE 12.0 with "Excel 12.0 Xml".
    ''' </summary>
    Private Function BuildExcelConnectString() As String
        Dim Provider As String = ""

        Dim excelversion As String = "8.0"
        If Provider Is Nothing Then
            Provider = ""
        End If
        If cboOfficeVersion.SelectedIndex = 0 Then
            Provider = "Microsoft.Jet.OLEDB.4.0"
            excelversion = "8.0"
        Else
            Provider = "Microsoft.ACE.OLEDB.12.0"
            excelversion = "12.0 Xml"
        End If

        Dim ConnectString As String
        ConnectString = "Provider=" & Provider
        ConnectString = ConnectString & ";Data Source=" & txtOfficeFileName.Text
        m_DisplayServer = txtOfficeFileName.Text

        ' The Extended Properties value is opened with a double quote because it contains
        ' semicolons. For index 0, headers on and IMEX on, the result is:
        ' Provider=Microsoft.Jet.OLEDB.4.0;Data Source=book.xls;Extended Properties="Excel
        ' 8.0;HDR=Yes;IMEX=1".
        ConnectString &= ";Extended Properties=""Excel " & excelversion & ";"
        If chkExcelHasColumnHeaders.Checked Then
            ConnectString &= "HDR=Yes"
        Else
            ConnectString &= "HDR=No"
        End If
        If chkReadIntermixedColumnsAsText.Checked Then
            ConnectString &= ";IMEX=1"
        End If
        ' The closing quote is added only when the last character is not already a quote. Because
        ' the string always ends with HDR or IMEX text at this point, the quote is appended every
        ' time.
        If ConnectString(ConnectString.Length - 1) <> Chr(34) Then
            ConnectString &= Chr(34)
        End If
        Return ConnectString
    End Function
    ''' <summary>
    ''' Uses the same Jet/ACE choice as Excel. A non-blank password adds the Jet database password,
    ''' appended as typed and untrimmed; otherwise Persist Security Info=False is added.
    ''' </summary>
    Private Function BuildAccessConnectString() As String
        Dim Provider As String = ""
        If Provider Is Nothing Then
            Provider = ""
        End If
        If cboOfficeVersion.SelectedIndex = 0 Then
            Provider = "Microsoft.Jet.OLEDB.4.0"
        Else
            Provider = "Microsoft.ACE.OLEDB.12.0"
        End If

        Dim ConnectString As String
        ConnectString = "Provider=" & Provider
        ConnectString = ConnectString & ";Data Source=" & txtOfficeFileName.Text
        m_DisplayServer = txtOfficeFileName.Text

        If txtAccessDatabasePassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Jet OLEDB:Database Password=" & txtAccessDatabasePassword.Text
        Else
            ConnectString &= ";Persist Security Info=False"
        End If

        Return ConnectString

    End Function

    ''' <summary>
    ''' No Provider keyword is written; the string starts with Data Source set to the server text.
    ''' User, password, catalog and extra parameters follow only when non-blank.
    ''' </summary>
    Private Function BuildMSSQLConnectString() As String

        Dim Driver As String = ""

        Dim ConnectString As String
        ConnectString = "Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text

        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text
        End If
        If txtCatalog.Text IsNot Nothing AndAlso txtCatalog.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Initial Catalog=" & txtCatalog.Text
        End If
        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Params As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Params
        End If


        Return ConnectString
    End Function
    ''' <summary>
    ''' Same shape as the SQL Server string but without Initial Catalog, so catalog text is never
    ''' part of an Oracle string.
    ''' </summary>
    Private Function BuildOracleConnectString() As String
        Dim Driver As String = ""

        Dim ConnectString As String
        ConnectString = "Data Source=" & txtServer.Text
        m_DisplayServer = txtServer.Text

        If txtUserName.Text IsNot Nothing AndAlso txtUserName.Text.Trim <> "" Then
            ConnectString = ConnectString & ";User ID=" & txtUserName.Text
        End If
        If txtPassword.Text IsNot Nothing AndAlso txtPassword.Text.Trim <> "" Then
            ConnectString = ConnectString & ";Password=" & txtPassword.Text
        End If
        If txtOtherParams.Text IsNot Nothing AndAlso txtOtherParams.Text.Trim <> "" Then
            Dim Params As String = txtOtherParams.Text
            ConnectString = ConnectString & ";" & Params
        End If
        Return ConnectString
    End Function
    Private Sub btnViewConnectString_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnViewConnectString.LinkClicked
        ViewConnectString()
    End Sub
    ''' <summary>
    ''' Builds the string for whichever radio is checked and shows it. Building also overwrites
    ''' m_DisplayServer, so previewing changes DisplayServer. If no radio is checked, an empty
    ''' string is shown.
    ''' </summary>
    Private Sub ViewConnectString()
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
        If rdoExcel.Checked Then
            ConnectString = BuildExcelConnectString()
        End If
        If rdoAccess.Checked Then
            ConnectString = BuildAccessConnectString()
        End If
        If ConnectString Is Nothing Then
            ConnectString = ""
        End If
        NorteVo.Globals.bsMessageBox(ConnectString, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Connect String")
    End Sub

    ''' <summary>
    ''' Pushes the data object into the controls. A Nothing object becomes a new default one first.
    ''' All radios are cleared, so a connection type without a case leaves none checked.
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

        Select Case m_LocalDataObject.ConnObject.ConnectionType
            Case ConnectionTypes.Excel
                rdoExcel.Checked = True
                txtOfficeFileName.Text = m_LocalDataObject.OfficeFileName
                chkExcelHasColumnHeaders.Checked = m_LocalDataObject.ExcelHeaders
                chkReadIntermixedColumnsAsText.Checked = m_LocalDataObject.ExcelReadIntermixedAsText
                If m_LocalDataObject.OfficeVersion IsNot Nothing Then
                    ' InStr returns a position, and any non-zero position counts as True. An
                    ' OfficeVersion containing "2003" selects index 0 (Jet), any other text
                    ' selects index 1 (ACE), and Nothing selects index 0.
                    If InStr(m_LocalDataObject.OfficeVersion, "2003") Then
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
                    If InStr(m_LocalDataObject.OfficeVersion, "2003") Then
                        cboOfficeVersion.SelectedIndex = 0
                    Else
                        cboOfficeVersion.SelectedIndex = 1
                    End If
                Else
                    cboOfficeVersion.SelectedIndex = 0
                End If
                txtAccessDatabasePassword.Text = m_LocalDataObject.AccessPassword
            Case ConnectionTypes.Odbc
                rdoODBC.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.Oledb
                rdoOLEDB.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.MsSql
                rdoMSSQL.Checked = True
                LoadConnectionInfo()
            Case ConnectionTypes.Oracle
                rdoOracle.Checked = True
                LoadConnectionInfo()
        End Select

        ' The saved field names are added to slFields without clearing it, so they join any items
        ' already listed.
        Dim sa() As String = m_LocalDataObject.GetSelectedFieldsAsStringArray()
        If sa IsNot Nothing Then
            slFields.Items.AddRange(sa)
        End If
        ' Index 0 means the SQL is generated automatically and index 1 means the user supplies it;
        ' txtSQLStatement is filled either way.
        If m_LocalDataObject.AutoGenerateSQL Then
            rdoAutoOrSupplySQL.SelectedIndex = 0
        Else
            rdoAutoOrSupplySQL.SelectedIndex = 1
        End If

        txtSQLStatement.Text = m_LocalDataObject.SQLStatement
    End Sub
#End Region

End Class
