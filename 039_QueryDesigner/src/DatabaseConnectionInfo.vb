' Implements a dialog for editing the settings of a database connection (ConnectionObject) for
' Oracle, MS SQL Server, MySQL, ODBC or OLEDB. On load the dialog copies the object's values into
' the controls and shows only the fields that apply to the current connection type. For ODBC and
' OLEDB it also fills the drivers list from the helper classes. OK writes the fields back into the
' same object, builds its connect string and sets Status to True. Test and catalog lookup work on
' a separate object built from the screen, so they leave the edited connection unchanged. The
' caller shows the form, then reads Status and Connection.
Imports NorteVo
Imports BrasaZa
Imports BrasaZa.DatabaseClasses


Partial Public Class DatabaseConnectionInfo

    ''' <summary>
    ''' The connection being edited. OK writes into this object, and the Connection property returns
    ''' it. Changing the type combo also sets its ConnectionType right away, before OK or Cancel is
    ''' pressed.
    ''' </summary>
    Private m_ConnObject As ConnectionObject
    ''' <summary>
    ''' False until OK is pressed; Cancel sets it back to False. The caller reads it through Status
    ''' to tell whether Connection holds accepted edits.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Positions of the entries in cboConnTypes. The SelectedIndexChanged handler maps by the
    ''' entry's text, while OK and BuildConnectionObject map by these positions, so the combo's item
    ''' order and its texts must agree.
    ''' </summary>
    Const ORACLE_IDX As Integer = 0
    Const MSSQL_IDX As Integer = 1
    Const MYSQL_IDX As Integer = 2
    Const ODBC_IDX As Integer = 3
    Const OLEDB_IDX As Integer = 4

    ''' <summary>
    ''' Stores the caller's connection object and starts with Status False. No control is filled
    ''' here; that happens on Load, after the designer has created the controls.
    ''' </summary>
    Public Sub New(ByVal connObj As ConnectionObject)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_ConnObject = connObj
        m_Status = False
    End Sub

#Region " PROPERTIES "

    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Boolean)
            m_Status = Value
        End Set
    End Property
    Public ReadOnly Property Connection() As ConnectionObject
        Get
            Return m_ConnObject
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Copies the screen into m_ConnObject using only the fields that apply to the chosen type. It
    ''' rebuilds the connect string, marks the dialog accepted and closes it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Maps the combo position to a type, so index 2 gives MySQL. If no entry is selected
        ' (index -1), no case matches and the type is left as it was.
        Select Case cboConnTypes.SelectedIndex
            Case ORACLE_IDX
                m_ConnObject.ConnectionType = ConnectionTypes.Oracle
            Case MSSQL_IDX
                m_ConnObject.ConnectionType = ConnectionTypes.MsSql
            Case MYSQL_IDX
                m_ConnObject.ConnectionType = ConnectionTypes.MySQL
            Case ODBC_IDX
                m_ConnObject.ConnectionType = ConnectionTypes.ODBC
            Case OLEDB_IDX
                m_ConnObject.ConnectionType = ConnectionTypes.OLEDB
        End Select

        ' For MS SQL the alternate server name is stored only while its checkbox is ticked.
        ' Otherwise it is stored as an empty string, so no old value is carried forward.
        If m_ConnObject.ConnectionType = ConnectionTypes.MsSql Then
            m_ConnObject.Server = txtServer.Text
            m_ConnObject.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
            If m_ConnObject.UseAlternateServerForRunDirect = False Then
                m_ConnObject.ServerForRunDirect = ""
            Else
                m_ConnObject.ServerForRunDirect = txtAlternateServerForRunDirect.Text
            End If
            m_ConnObject.UserName = txtUserName.Text
            m_ConnObject.Password = txtPassword.Text
            m_ConnObject.Catalog = txtCatalog.Text
            m_ConnObject.OtherParams = txtOtherParams.Text
            m_ConnObject.BuildConnectString()
        End If

        If m_ConnObject.ConnectionType = ConnectionTypes.MySQL Then
            m_ConnObject.Server = txtServer.Text
            m_ConnObject.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
            If m_ConnObject.UseAlternateServerForRunDirect = False Then
                m_ConnObject.ServerForRunDirect = ""
            Else
                m_ConnObject.ServerForRunDirect = txtAlternateServerForRunDirect.Text
            End If
            m_ConnObject.UserName = txtUserName.Text
            m_ConnObject.Password = txtPassword.Text
            m_ConnObject.Catalog = txtCatalog.Text
            m_ConnObject.OtherParams = txtOtherParams.Text
            m_ConnObject.BuildConnectString()
        End If

        ' The ODBC branch writes the DSN through Driver and never writes Server or the
        ' alternate-server fields. Whatever values those fields held before stay in the object.
        If m_ConnObject.ConnectionType = ConnectionTypes.ODBC Then
            m_ConnObject.Driver = cboDrivers.Text
            m_ConnObject.UserName = txtUserName.Text
            m_ConnObject.Password = txtPassword.Text
            m_ConnObject.Catalog = txtCatalog.Text
            m_ConnObject.OtherParams = txtOtherParams.Text
            m_ConnObject.BuildConnectString()
        End If

        ' OLEDB is the one type that takes both a driver (provider) and a server.
        If m_ConnObject.ConnectionType = ConnectionTypes.OLEDB Then
            m_ConnObject.Driver = cboDrivers.Text
            m_ConnObject.Server = txtServer.Text
            m_ConnObject.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
            If m_ConnObject.UseAlternateServerForRunDirect = False Then
                m_ConnObject.ServerForRunDirect = ""
            Else
                m_ConnObject.ServerForRunDirect = txtAlternateServerForRunDirect.Text
            End If
            m_ConnObject.UserName = txtUserName.Text
            m_ConnObject.Password = txtPassword.Text
            m_ConnObject.Catalog = txtCatalog.Text
            m_ConnObject.OtherParams = txtOtherParams.Text
            m_ConnObject.BuildConnectString()
        End If


        If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then
            m_ConnObject.Server = txtServer.Text
            m_ConnObject.UserName = txtUserName.Text
            m_ConnObject.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
            If m_ConnObject.UseAlternateServerForRunDirect = False Then
                m_ConnObject.ServerForRunDirect = ""
            Else
                m_ConnObject.ServerForRunDirect = txtAlternateServerForRunDirect.Text
            End If
            m_ConnObject.Password = txtPassword.Text
            m_ConnObject.Catalog = txtCatalog.Text
            m_ConnObject.OtherParams = txtOtherParams.Text
            m_ConnObject.BuildConnectString()
        End If

        ' Status is set only after the connect string has been built for the chosen type.
        m_Status = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Leaves the object's fields as they were, but any type change made in the combo has already
    ''' been written to m_ConnObject.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' All screen setup is deferred to Load so that the controls exist when the object's values are
    ''' copied into them.
    ''' </summary>
    Private Sub DatabaseConnectionInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitScreen()
    End Sub

    ''' <summary>
    ''' Sets up the screen for the first time: it fills the controls from the object, applies
    ''' visibility, then lists the ODBC DSNs or OLEDB providers. Exceptions from the helpers are
    ''' caught, so the drivers list can simply stay empty. The Finally block always restores the
    ''' cursor.
    ''' </summary>
    Private Sub InitScreen()

        Dim row As DataRow
        Dim odbcHelper As ODBCHelper
        Dim oledbHelper As OLEDBHelper
        Dim rc As Boolean = True

        ' The description/name toggle applies only to OLEDB; it is hidden here and shown again in
        ' the OLEDB branch below.
        chkShowDescName.Visible = False

        ' Loading comes before hiding. Setting cboConnTypes.SelectedIndex inside
        ' LoadScreenElements can raise SelectedIndexChanged, which runs ReInitScreen during this
        ' call.
        Call LoadScreenElements()
        Call HideShowScreenElements()

        cboDrivers.Items.Clear()
        Try

            Me.Cursor = Cursors.WaitCursor


            ' BuildDSNDataTable returns False when it cannot produce the table, and then no rows
            ' are added. Rows whose DSN_NAME is DBNull are skipped.
            If m_ConnObject.ConnectionType = ConnectionTypes.ODBC Then
                odbcHelper = New ODBCHelper
                rc = odbcHelper.BuildDSNDataTable()
                If rc = True Then
                    For Each row In odbcHelper.DSNDataTable.Rows
                        If Not IsDBNull(row("DSN_NAME")) Then
                            cboDrivers.Items.Add(row("DSN_NAME"))
                        End If
                    Next
                End If
                odbcHelper = Nothing
            End If

            ' Here the OLEDB provider list is filled by column name (OLEDB_PROVIDER). ReInitScreen
            ' reads the same table by column position instead.
            If m_ConnObject.ConnectionType = ConnectionTypes.OLEDB Then
                chkShowDescName.Visible = True
                oledbHelper = New OLEDBHelper
                rc = oledbHelper.BuildDSNDataTable()
                If rc = True Then
                    For Each row In oledbHelper.ProviderTable.Rows
                        If Not IsDBNull(row("OLEDB_PROVIDER")) Then
                            cboDrivers.Items.Add(row("OLEDB_PROVIDER"))
                        End If
                    Next
                End If
                odbcHelper = Nothing
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Like InitScreen, but it does not copy values from the object, so text the user has typed
    ''' stays in place. It runs whenever the connection type or the OLEDB description toggle
    ''' changes, and it rebuilds the drivers list for the new state.
    ''' </summary>
    Private Sub ReInitScreen()

        Dim row As DataRow
        Dim odbcHelper As ODBCHelper
        Dim oledbHelper As OLEDBHelper
        Dim rc As Boolean = True

        chkShowDescName.Visible = False

        ' Visibility is reapplied first. For MS SQL, MySQL and Oracle this also clears
        ' cboDrivers.Text.
        Call HideShowScreenElements()

        cboDrivers.Items.Clear()
        Try

            Me.Cursor = Cursors.WaitCursor


            If m_ConnObject.ConnectionType = ConnectionTypes.ODBC Then
                odbcHelper = New ODBCHelper
                rc = odbcHelper.BuildDSNDataTable()
                If rc = True Then
                    For Each row In odbcHelper.DSNDataTable.Rows
                        If Not IsDBNull(row("DSN_NAME")) Then
                            cboDrivers.Items.Add(row("DSN_NAME"))
                        End If
                    Next
                End If
                odbcHelper = Nothing
            End If

            ' The toggle becomes visible only once the provider table is built. It picks which
            ' column to list: column 0 when checked, column 1 when not. Null cells are skipped in
            ' either case.
            If m_ConnObject.ConnectionType = ConnectionTypes.OLEDB Then
                oledbHelper = New OLEDBHelper
                rc = oledbHelper.BuildDSNDataTable()
                If rc = True Then
                    chkShowDescName.Visible = True
                    For Each row In oledbHelper.ProviderTable.Rows
                        If chkShowDescName.Checked = True Then
                            If Not IsDBNull(row(0)) Then
                                cboDrivers.Items.Add(row(0))
                            End If
                        Else
                            If Not IsDBNull(row(1)) Then
                                cboDrivers.Items.Add(row(1))
                            End If
                        End If
                    Next
                End If
                odbcHelper = Nothing
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    
    ''' <summary>
    ''' Copies the object into the controls for its connection type, one block per type. The combo
    ''' index is set first in each block: the SelectedIndexChanged rebuild it may trigger then runs
    ''' before the field values are written, and does not overwrite them.
    ''' </summary>
    Private Sub LoadScreenElements()

        If m_ConnObject.ConnectionType = ConnectionTypes.MsSql Then
            cboConnTypes.SelectedIndex = MSSQL_IDX
            txtServer.Text = m_ConnObject.Server
            chkUseAlternateServerForRunDirect.Checked = m_ConnObject.UseAlternateServerForRunDirect
            txtAlternateServerForRunDirect.Text = m_ConnObject.ServerForRunDirect
            txtUserName.Text = m_ConnObject.UserName
            txtPassword.Text = m_ConnObject.Password
            txtCatalog.Text = m_ConnObject.Catalog
            txtOtherParams.Text = m_ConnObject.OtherParams
        End If

        If m_ConnObject.ConnectionType = ConnectionTypes.MySQL Then
            cboConnTypes.SelectedIndex = MYSQL_IDX
            txtServer.Text = m_ConnObject.Server
            chkUseAlternateServerForRunDirect.Checked = m_ConnObject.UseAlternateServerForRunDirect
            txtAlternateServerForRunDirect.Text = m_ConnObject.ServerForRunDirect
            txtUserName.Text = m_ConnObject.UserName
            txtPassword.Text = m_ConnObject.Password
            txtCatalog.Text = m_ConnObject.Catalog
            txtOtherParams.Text = m_ConnObject.OtherParams
        End If

        ' ODBC keeps no server on screen. The server box is emptied and the DSN goes into the
        ' drivers combo.
        If m_ConnObject.ConnectionType = ConnectionTypes.ODBC Then
            cboConnTypes.SelectedIndex = ODBC_IDX
            txtServer.Text = ""
            cboDrivers.Text = m_ConnObject.Driver
            txtUserName.Text = m_ConnObject.UserName
            txtPassword.Text = m_ConnObject.Password
            txtCatalog.Text = m_ConnObject.Catalog
            txtOtherParams.Text = m_ConnObject.OtherParams
        End If

        If m_ConnObject.ConnectionType = ConnectionTypes.OLEDB Then
            cboConnTypes.SelectedIndex = OLEDB_IDX
            cboDrivers.Text = m_ConnObject.Driver
            txtServer.Text = m_ConnObject.Server
            chkUseAlternateServerForRunDirect.Checked = m_ConnObject.UseAlternateServerForRunDirect
            txtAlternateServerForRunDirect.Text = m_ConnObject.ServerForRunDirect
            txtUserName.Text = m_ConnObject.UserName
            txtPassword.Text = m_ConnObject.Password
            txtCatalog.Text = m_ConnObject.Catalog
            txtOtherParams.Text = m_ConnObject.OtherParams
        End If


        ' Oracle still loads Catalog into txtCatalog even though HideShowScreenElements hides that
        ' box for this type.
        If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then
            cboConnTypes.SelectedIndex = ORACLE_IDX
            txtServer.Text = m_ConnObject.Server
            chkUseAlternateServerForRunDirect.Checked = m_ConnObject.UseAlternateServerForRunDirect
            txtAlternateServerForRunDirect.Text = m_ConnObject.ServerForRunDirect
            txtUserName.Text = m_ConnObject.UserName
            txtPassword.Text = m_ConnObject.Password
            txtCatalog.Text = m_ConnObject.Catalog
            txtOtherParams.Text = m_ConnObject.OtherParams
        End If

    End Sub

    ''' <summary>
    ''' Resets every control to visible with its default label first, and only then hides controls
    ''' for the current type. Switching from Oracle to MS SQL, for example, brings back the Database
    ''' box that Oracle had hidden.
    ''' </summary>
    Private Sub HideShowScreenElements()

        lblServer.Text = "Server:"
        lblServer.Visible = True
        txtServer.Visible = True
        chkUseAlternateServerForRunDirect.Visible = True
        txtAlternateServerForRunDirect.Visible = True
        lblDriver.Visible = True
        cboDrivers.Visible = True

        lblCatalog.Text = "Database:"
        lblCatalog.Visible = True
        txtCatalog.Visible = True

        ' MS SQL and MySQL use no driver, so the combo is hidden and its text cleared. The cleared
        ' text cannot reach the object's Driver.
        If m_ConnObject.ConnectionType = ConnectionTypes.MsSql Then
            lblDriver.Visible = False
            cboDrivers.Visible = False
            cboDrivers.Text = ""
        End If

        If m_ConnObject.ConnectionType = ConnectionTypes.MySQL Then
            lblDriver.Visible = False
            cboDrivers.Visible = False
            cboDrivers.Text = ""
        End If

        ' ODBC identifies the source by DSN, so the driver combo is relabelled "DSN:" and the
        ' server and alternate-server controls are hidden.
        If m_ConnObject.ConnectionType = ConnectionTypes.ODBC Then
            lblServer.Visible = False
            txtServer.Visible = False
            lblDriver.Text = "DSN:"
            chkUseAlternateServerForRunDirect.Visible = False
            txtAlternateServerForRunDirect.Visible = False
        End If

        If m_ConnObject.ConnectionType = ConnectionTypes.OLEDB Then
            lblDriver.Text = "Driver:"
        End If


        ' For Oracle the server box is relabelled "SID:", and the catalog box is hidden and
        ' emptied.
        If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then
            lblDriver.Visible = False
            cboDrivers.Visible = False
            cboDrivers.Text = ""
            lblServer.Text = "SID:"
            lblCatalog.Visible = False
            txtCatalog.Visible = False
            txtCatalog.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Tries a live connection with the values on screen without touching m_ConnObject. A failure
    ''' shows the exception message, and success is reported only when no exception was raised.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        Dim dbObj As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim Err As Boolean = False
        Dim connObj As New ConnectionObject

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The object created by New on the declaration line is replaced by this fresh object
            ' built from the controls.
            connObj = BuildConnectionObject()

            ' BuildConnectString returns the string here, and DBInstance receives it together with
            ' the type.
            dbObj = New BrasaZa.DatabaseClasses.DBInstance(connObj.BuildConnectString, connObj.ConnectionType)
            dbObj.Connect()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Err = True
            bsMessageBox(ex.Message, _
                bsMsgBox.Buttons.MsgBoxOK, _
                bsMsgBox.MsgBoxStyle.MsgBoxStop, "Error")
        Finally
            ' The Finally block always restores the cursor and closes the instance if it was
            ' created, whether Connect succeeded or threw.
            Me.Cursor = Cursors.Default
            If Not dbObj Is Nothing Then
                dbObj.Close()
                dbObj = Nothing
            End If
        End Try
        ' Err is True only when the Catch block ran, so the success box never follows an error
        ' box.
        If Err = False Then
            Me.Cursor = Cursors.Default
            bsMessageBox("Connection successful!", bsMsgBox.Buttons.MsgBoxOK, _
                bsMsgBox.MsgBoxStyle.MsgBoxInformation, "Success")
        End If
    End Sub

    ''' <summary>
    ''' Builds a new ConnectionObject from the current screen values, for Test and catalog lookup.
    ''' Unlike OK, it copies the alternate server text without checking the checkbox. Because the
    ''' checkbox handler empties that text when it is unticked, the text is normally empty in that
    ''' case. An exception shows a message, and the partly filled object is still returned.
    ''' </summary>
    Private Function BuildConnectionObject() As ConnectionObject

        Dim connObj As New ConnectionObject

        Try

            ' Uses the same position mapping as OK. With no selection, the new object's type keeps
            ' whatever default ConnectionObject gives it.
            Select Case cboConnTypes.SelectedIndex
                Case ORACLE_IDX
                    connObj.ConnectionType = ConnectionTypes.Oracle
                Case MSSQL_IDX
                    connObj.ConnectionType = ConnectionTypes.MsSql
                Case MYSQL_IDX
                    connObj.ConnectionType = ConnectionTypes.MySQL
                Case ODBC_IDX
                    connObj.ConnectionType = ConnectionTypes.ODBC
                Case OLEDB_IDX
                    connObj.ConnectionType = ConnectionTypes.OLEDB
            End Select

            If connObj.ConnectionType = ConnectionTypes.MsSql Then
                connObj.Server = txtServer.Text
                connObj.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
                connObj.ServerForRunDirect = txtAlternateServerForRunDirect.Text
                connObj.UserName = txtUserName.Text
                connObj.Password = txtPassword.Text
                connObj.Catalog = txtCatalog.Text
                connObj.OtherParams = txtOtherParams.Text
                connObj.BuildConnectString()
            End If

            If connObj.ConnectionType = ConnectionTypes.MySQL Then
                connObj.Server = txtServer.Text
                connObj.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
                connObj.ServerForRunDirect = txtAlternateServerForRunDirect.Text
                connObj.UserName = txtUserName.Text
                connObj.Password = txtPassword.Text
                connObj.Catalog = txtCatalog.Text
                connObj.OtherParams = txtOtherParams.Text
                connObj.BuildConnectString()
            End If

            ' As in OK, ODBC takes the DSN from the drivers combo and sets no server.
            If connObj.ConnectionType = ConnectionTypes.ODBC Then
                connObj.Driver = cboDrivers.Text
                connObj.UserName = txtUserName.Text
                connObj.Password = txtPassword.Text
                connObj.Catalog = txtCatalog.Text
                connObj.OtherParams = txtOtherParams.Text
                connObj.BuildConnectString()
            End If

            If connObj.ConnectionType = ConnectionTypes.OLEDB Then
                connObj.Driver = cboDrivers.Text
                connObj.Server = txtServer.Text
                connObj.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
                connObj.ServerForRunDirect = txtAlternateServerForRunDirect.Text
                connObj.UserName = txtUserName.Text
                connObj.Password = txtPassword.Text
                connObj.Catalog = txtCatalog.Text
                connObj.OtherParams = txtOtherParams.Text
                connObj.BuildConnectString()
            End If


            If connObj.ConnectionType = ConnectionTypes.Oracle Then
                connObj.Server = txtServer.Text
                connObj.UseAlternateServerForRunDirect = chkUseAlternateServerForRunDirect.Checked
                connObj.ServerForRunDirect = txtAlternateServerForRunDirect.Text
                connObj.UserName = txtUserName.Text
                connObj.Password = txtPassword.Text
                connObj.Catalog = txtCatalog.Text
                connObj.OtherParams = txtOtherParams.Text
                connObj.BuildConnectString()
            End If

        Catch ex As Exception

            bsMessageBox(ex.Message, _
               bsMsgBox.Buttons.MsgBoxOK, _
               bsMsgBox.MsgBoxStyle.MsgBoxStop, "Error")

        Finally

        End Try

        Return connObj
    End Function

    ''' <summary>
    ''' Unticking disables the alternate server box and empties it. OK then stores an empty
    ''' ServerForRunDirect, and BuildConnectionObject copies the empty text.
    ''' </summary>
    Private Sub chkUseAlternateServerForRunDirect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseAlternateServerForRunDirect.CheckedChanged
        If chkUseAlternateServerForRunDirect.Checked = True Then
            txtAlternateServerForRunDirect.Enabled = True
        Else
            txtAlternateServerForRunDirect.Enabled = False
            txtAlternateServerForRunDirect.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Builds a connection from the screen and opens the catalog picker modally with it. The chosen
    ''' catalog is written into txtCatalog only when the picker's Status is True.
    ''' </summary>
    Private Sub btnGetCatalogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCatalogs.Click

        Dim connObj As ConnectionObject
        Dim catalogSel As CatalogSelectionList

        Try
            connObj = BuildConnectionObject()
            catalogSel = New CatalogSelectionList(connObj)
            catalogSel.ShowDialog()
            If catalogSel.Status = True Then
                txtCatalog.Text = catalogSel.SelectedCatalog
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, _
              bsMsgBox.Buttons.MsgBoxOK, _
              bsMsgBox.MsgBoxStyle.MsgBoxStop, "Error")
        Finally
            catalogSel = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Maps the entry's text, compared in upper case, to a type and writes it into m_ConnObject
    ''' straight away. ReInitScreen then reads that type to relabel the controls and refill the
    ''' drivers list. Text that matches no branch leaves the type unchanged, but the screen is still
    ''' rebuilt.
    ''' </summary>
    Private Sub cboConnTypes_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnTypes.SelectedIndexChanged

        Dim connTypeStr As String = cboConnTypes.Text.ToUpper

        If connTypeStr = "ODBC" Then
            m_ConnObject.ConnectionType = ConnectionTypes.ODBC
        ElseIf connTypeStr = "OLEDB" Then
            m_ConnObject.ConnectionType = ConnectionTypes.OLEDB
        ElseIf connTypeStr = "ORACLE" Then
            m_ConnObject.ConnectionType = ConnectionTypes.Oracle
        ElseIf connTypeStr = "MS SQL SERVER" Then
            m_ConnObject.ConnectionType = ConnectionTypes.MsSql
        ElseIf connTypeStr = "MYSQL" Then
            m_ConnObject.ConnectionType = ConnectionTypes.MySQL
        End If

        Call ReInitScreen()
        ' Lets pending window messages run, so the relabelled and refilled controls repaint before
        ' the handler returns.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Rebuilding the screen swaps the OLEDB list between column 0 and column 1 of the provider
    ''' table, according to the new checkbox state.
    ''' </summary>
    Private Sub chkShowDescName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowDescName.CheckedChanged

        Call ReInitScreen()
        Application.DoEvents()
    End Sub
End Class
