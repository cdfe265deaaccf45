' Drives the later pages of a multi-page wizard that turns a chosen data source into a query
' definition: connection details, catalog choice, table choice, field choice and the final SQL
' text. Each page handler reads the source-type radio buttons again, builds a connection string,
' opens a short-lived DBInstance and closes it in a Finally block. The fields m_ConnectionType and
' m_ConnectString carry the last connection settings from FillTablesList or the connection page to
' LoadAvailableFields and the preview. m_OrigTablesList keeps the full table names for filtering,
' and m_LocalDataObject receives the whole state of the form each time a page closes.
Imports System.IO
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports VIS.Gui.Wizard
Imports DevExpress.Utils.Menu
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports BrasaZa.DatabaseClasses
Imports NorteVo


Partial Public Class LocalDataSourceQueryWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region " LocalDataSourceObject "

    ''' <summary>
    ''' Builds a new m_LocalDataObject from the current controls, discarding the previous instance,
    ''' so every call gives a full snapshot and nothing from an earlier page survives unless a
    ''' control still holds it. If no source radio button is checked, the type and connection string
    ''' stay as the new object sets them.
    ''' </summary>
    Private Sub SaveLocalDataObject()

        m_LocalDataObject = Nothing
        m_LocalDataObject = New LocalDataSourceObject()

        If rdoExcel.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Excel
            m_LocalDataObject.ConnectionString = BuildExcelConnectString()
        End If

        If rdoAccess.Checked = True Then
            m_LocalDataObject.ConnObject.ConnectionType = ConnectionTypes.Access
            m_LocalDataObject.ConnectionString = BuildAccessConnectString()
        End If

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

        ' File sources store the Office file settings directly, while the four server types share
        ' the six connection fields through SaveConnectionInfo.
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
            Case ConnectionTypes.Oracle
                SaveConnectionInfo()
        End Select

        Dim strValue As String

        ' Fields are copied in list order, which is also the column order BuildSQLStatement writes
        ' into the SELECT list.
        For Each strValue In slFields.Items
            m_LocalDataObject.SelectedFields.Add(strValue)
        Next

        ' Index 0 of the radio group means the SQL is generated from the chosen fields; any other
        ' index means the user typed it.
        If rdoAutoOrSupplySQL.SelectedIndex = 0 Then
            m_LocalDataObject.AutoGenerateSQL = True
        Else
            m_LocalDataObject.AutoGenerateSQL = False
        End If

        m_LocalDataObject.SQLStatement = txtSQLStatement.Text

        ' SelectedTable is only set when a table row is selected; with no selection the new object
        ' keeps its own default.
        If lstTables.SelectedIndex >= 0 Then
            m_LocalDataObject.SelectedTable = lstTables.Items(lstTables.SelectedIndex)
        End If

        ' Runs last so the connection object works from the type and fields assigned above.
        m_LocalDataObject.ConnObject.BuildConnectString()
    End Sub

#End Region

#Region " ConnectionInfoPage "

    ''' <summary>
    ''' Mirror of SaveConnectionInfo: the same six connection fields, copied from the saved object
    ''' back into the controls.
    ''' </summary>
    Private Sub LoadConnectionInfo()

        cboDrivers.Text = m_LocalDataObject.ConnObject.Driver
        txtServer.Text = m_LocalDataObject.ConnObject.Server
        txtCatalog.Text = m_LocalDataObject.ConnObject.Catalog
        txtUserName.Text = m_LocalDataObject.ConnObject.UserName
        txtPassword.Text = m_LocalDataObject.ConnObject.Password
        txtOtherParams.Text = m_LocalDataObject.ConnObject.OtherParams

    End Sub

    ''' <summary>
    ''' Copies the six connection controls into the saved object; used only for the ODBC, OLE DB,
    ''' SQL Server and Oracle types.
    ''' </summary>
    Private Sub SaveConnectionInfo()

        m_LocalDataObject.ConnObject.Driver = cboDrivers.Text
        m_LocalDataObject.ConnObject.Server = txtServer.Text
        m_LocalDataObject.ConnObject.Catalog = txtCatalog.Text
        m_LocalDataObject.ConnObject.UserName = txtUserName.Text
        m_LocalDataObject.ConnObject.Password = txtPassword.Text
        m_LocalDataObject.ConnObject.OtherParams = txtOtherParams.Text

    End Sub

    ''' <summary>
    ''' Writes the connection controls onto a live DBInstance, creating its ConnectionObject on
    ''' first use. It reads m_ConnectionType, so callers set that field before calling. A Nothing
    ''' argument leaves everything unchanged.
    ''' </summary>
    Private Sub CreateConnectionObject(ByRef dbConn As DatabaseClasses.DBInstance)

        If dbConn Is Nothing = False Then

            If dbConn.Connection Is Nothing = True Then
                dbConn.Connection = New ConnectionObject()
            End If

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
    ''' Clicks and focus on the connection controls all call SwitchStatus on ddFavs only while its
    ''' height is above 50; at 50 or less the call is skipped.
    ''' </summary>
    Private Sub ConnectionInfoPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectionInfoPage.Click

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    ''' <summary>
    ''' Going back from the connection details always returns to the source-type page.
    ''' </summary>
    Private Sub ConnectionInfoPage_CloseFromBack(ByVal sender As Object, ByVal e As PageEventArgs) Handles ConnectionInfoPage.CloseFromBack

        e.Page = DBTypePage

    End Sub

    ''' <summary>
    ''' Tests the entered server connection, fills the catalog list, and either skips ahead to the
    ''' tables page or leaves e.Page as the wizard set it. Excel and Access are not handled here, so
    ''' strConnect stays empty for them.
    ''' </summary>
    Private Sub ConnectionInfoPage_CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs) Handles ConnectionInfoPage.CloseFromNext

        Dim strConnect As String = ""
        Dim dbConn As DatabaseClasses.DBInstance = Nothing
        Dim strDB As String
        Dim strMessage As String

        Try

            ' The connection is opened before anything is listed, so a bad server or login raises
            ' here and the user stays on this page.
            Cursor = Cursors.WaitCursor

            If rdoOLEDB.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                strConnect = BuildOLEDBConnectString()
            End If

            If rdoODBC.Checked = True Then
                m_ConnectionType = ConnectionTypes.Odbc
                strConnect = BuildODBCConnectString()
            End If

            If rdoMSSQL.Checked = True Then
                m_ConnectionType = ConnectionTypes.MsSql
                strConnect = BuildMSSQLConnectString()
            End If

            If rdoOracle.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oracle
                strConnect = BuildOracleConnectString()
            End If

            m_ConnectString = strConnect
            dbConn = New DatabaseClasses.DBInstance(strConnect, m_ConnectionType)
            dbConn.Connect()

            CreateConnectionObject(dbConn)

            'Initialize catalogs list
            lstCatalogs.Items.Clear()
            ' The leading blank entry lets "no catalog" be picked; it also explains why a count of
            ' 2 means exactly one real database.
            lstCatalogs.Items.Add("")

            'Fill catalogs list
            If Not dbConn.Databases Is Nothing Then
                For Each strDB In dbConn.Databases
                    lstCatalogs.Items.Add(strDB)
                Next
            End If

            ' The catalog page is skipped when there is only one database to choose, or for ODBC,
            ' Access and Oracle. A single SQL Server or OLE DB database is selected; otherwise
            ' index 0 (the blank entry) is, so FillTablesList uses an empty catalog.
            If (m_WizardType = WizardTypes.LocalDataSourceQuery Or m_WizardType = WizardTypes.GetConnectionWithSelectTable) AndAlso (lstCatalogs.ItemCount = 2 Or rdoODBC.Checked Or rdoAccess.Checked Or rdoOracle.Checked) Then
                lstCatalogs.SelectedIndex = If(lstCatalogs.ItemCount = 2 AndAlso (rdoMSSQL.Checked Or rdoOLEDB.Checked), 1, 0)
                FillTablesList()
                e.Page = SelectTablesPage
            End If

        Catch ex As Exception

            ' On any failure the error is shown and e.Page is forced back to this page, so the
            ' wizard does not move on with a broken connection.
            strMessage = ex.Message
            bsMessageBox(strMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
            e.Page = ConnectionInfoPage

        Finally

            ' Runs even after an error, so the saved object always reflects what is on screen,
            ' including a table chosen by FillTablesList above.
            SaveLocalDataObject()

            If dbConn Is Nothing = False Then
                dbConn.Close()
            End If

            dbConn = Nothing
            Cursor = Cursors.Default

        End Try

    End Sub

#End Region

#Region " SelectDBPage "

    ''' <summary>
    ''' FillTablesList reads the catalog selection itself; txtCatalog is then set from the same
    ''' selection so SaveLocalDataObject stores the chosen catalog.
    ''' </summary>
    Private Sub SelectDBPage_CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs) Handles SelectDBPage.CloseFromNext

        FillTablesList()
        txtCatalog.Text = lstCatalogs.Items(lstCatalogs.SelectedIndex)
        SaveLocalDataObject()

    End Sub

#End Region

#Region " Helper Functions "

    ''' <summary>
    ''' Connects with the current settings, loads every table into m_Tables and the list box,
    ''' records the names in m_OrigTablesList for later filtering, and reselects the previously
    ''' saved table if it is still present. Excel and Access connect as OLE DB; destType keeps the
    ''' real source so the branch below can tell them apart.
    ''' </summary>
    Private Sub FillTablesList()
        Dim tbl As TableObject
        Dim tblList() As String
        Dim tblColl As TableCollection
        Dim strConnect As String = ""
        Dim intCount As Integer
        Dim DBConnection As DatabaseClasses.DBInstance = Nothing
        Dim strDB As String = ""
        Dim intIndex As Integer = 0
        Dim destType As ConnectionTypes
        Dim strMessage As String

        intCount = 0

        Try

            Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()

            If m_OrigTablesList Is Nothing = True Then
                m_OrigTablesList = New ArrayList()
            End If

            ' The original list is rebuilt on every call, so a filter applied earlier never hides
            ' tables from a fresh load.
            m_OrigTablesList.Clear()

            If rdoOLEDB.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                destType = ConnectionTypes.Oledb
                strConnect = BuildOLEDBConnectString()
            End If

            If rdoODBC.Checked = True Then
                m_ConnectionType = ConnectionTypes.Odbc
                destType = ConnectionTypes.Odbc
                strConnect = BuildODBCConnectString()
            End If

            If rdoMSSQL.Checked = True Then
                m_ConnectionType = ConnectionTypes.MsSql
                destType = ConnectionTypes.MsSql
                strConnect = BuildMSSQLConnectString()
            End If

            If rdoOracle.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oracle
                destType = ConnectionTypes.Oracle
                strConnect = BuildOracleConnectString()
            End If

            If rdoExcel.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                destType = ConnectionTypes.Excel
                strConnect = BuildExcelConnectString()
            End If

            If rdoAccess.Checked = True Then
                m_ConnectionType = ConnectionTypes.Oledb
                destType = ConnectionTypes.Access
                strConnect = BuildAccessConnectString()
            End If

            m_ConnectString = strConnect

            If m_Tables Is Nothing = True Then
                m_Tables = New TableCollection()
            Else
                m_Tables.Clear()
            End If

            ' SQL Server and OLE DB depend on a catalog: txtCatalog takes the chosen catalog entry
            ' before the connection string is built again here.
            If destType = ConnectionTypes.MsSql Or destType = ConnectionTypes.Oledb Then

                lstTables.Items.Clear()

                txtCatalog.Text = lstCatalogs.Items(lstCatalogs.SelectedIndex)

                If m_ConnectionType = ConnectionTypes.MsSql Then
                    strConnect = BuildMSSQLConnectString()
                End If

                If m_ConnectionType = ConnectionTypes.Oledb Then
                    strConnect = BuildOLEDBConnectString()
                End If

                DBConnection = New DatabaseClasses.DBInstance(strConnect, m_ConnectionType)
                DBConnection.Connect()

                CreateConnectionObject(DBConnection)

                tblColl = DBConnection.GetTables("*")

                If tblColl Is Nothing = False Then

                    ' The array is sized to the full collection, but only non-Nothing tables fill
                    ' it, in order. intCount counts the filled slots, and that is the number shown
                    ' on the label.
                    ReDim tblList(tblColl.Count - 1)

                    For Each tbl In tblColl

                        If tbl Is Nothing = False Then
                            tblList(intCount) = tbl.CanonicalTableName
                            intCount = intCount + 1
                            m_OrigTablesList.Add(tbl.CanonicalTableName)
                        End If

                        ' In this branch m_Tables keeps its own instance and receives every entry,
                        ' while the other branch replaces m_Tables with the collection GetTables
                        ' returns.
                        m_Tables.Add(tbl)

                    Next

                    lstTables.Items.AddRange(tblList)

                    lblTableCount.Text = "Count: " & intCount

                End If

            Else

                DBConnection = New DatabaseClasses.DBInstance(strConnect, m_ConnectionType)
                DBConnection.Connect()

                CreateConnectionObject(DBConnection)

                lstTables.Items.Clear()

                m_Tables = DBConnection.GetTables("*")

                If m_Tables Is Nothing = False Then

                    ReDim tblList(m_Tables.Count - 1)

                    If m_Tables Is Nothing = False Then

                        For Each tbl In m_Tables
                            If tbl Is Nothing = False Then
                                tblList(intCount) = tbl.CanonicalTableName
                                intCount = intCount + 1
                                m_OrigTablesList.Add(tbl.CanonicalTableName)
                            End If
                        Next

                        lstTables.Items.AddRange(tblList)

                        lblTableCount.Text = "Count: " & intCount

                    End If

                End If

            End If

            ' A Nothing table name is turned into an empty string so the Trim check below cannot
            ' fail on it.
            If m_LocalDataObject.SelectedTable Is Nothing = True Then
                m_LocalDataObject.SelectedTable = ""
            End If

            If m_LocalDataObject.SelectedTable.Trim() <> "" Then

                If lstTables.Items.Count > 0 Then

                    ' The saved name must match a list entry exactly. For example, a saved
                    ' "dbo.Orders" is found only if that exact entry exists; otherwise the first
                    ' table is selected below.
                    intIndex = lstTables.FindStringExact(m_LocalDataObject.SelectedTable, 0)

                    If intIndex >= 0 Then
                        lstTables.SelectedIndex = intIndex
                    End If

                End If

            End If

            If lstTables.SelectedIndex = -1 Then
                lstTables.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Errors are only reported; the wizard page is not changed here, so callers move on
            ' unless they block it themselves.
            strMessage = ex.Message
            bsMessageBox(strMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            lstTables.EndUpdate()
            If DBConnection Is Nothing = False Then
                DBConnection.Close()
            End If
            DBConnection = Nothing
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reads the column list of the selected table, using m_ConnectString and m_ConnectionType from
    ''' the last FillTablesList or connection page, so those must have run first. Fills alFields
    ''' with the simple column names and keeps the full schema in m_AvailableFields.
    ''' </summary>
    Private Sub LoadAvailableFields()
        Dim DBConnection As DatabaseClasses.DBInstance = Nothing
        Dim strTable As String = ""
        Dim arrFields As String()
        Dim intCount As Integer = 0
        Dim intLoop As Integer = 0
        Dim fldList As String = vbNewLine
        Dim strVal As String = ""
        Dim fldItem As FileStructure = Nothing
        Dim strMessage As String

        Try

            Cursor = Cursors.WaitCursor
            strTable = lstTables.Items(lstTables.SelectedIndex)

            If rdoExcel.Checked = True Then
                ' Excel sheet names are bracketed, as in BuildSQLStatement, so a name with spaces
                ' or symbols reaches GetTableSchema as one identifier.
                strTable = "[" & strTable & "]"
            End If

            DBConnection = New DatabaseClasses.DBInstance(m_ConnectString, m_ConnectionType)
            DBConnection.Connect()

            m_AvailableFields = DBConnection.GetTableSchema(strTable)
            alFields.Items.Clear()
            ReDim arrFields(m_AvailableFields.Count - 1)

            intLoop = 0
            If Not m_AvailableFields Is Nothing Then
                For Each fldItem In m_AvailableFields
                    arrFields(intLoop) = fldItem.SimpleColumnName
                    intLoop = intLoop + 1
                Next
                alFields.Items.AddRange(arrFields)
            End If

            ' The connection is closed and cleared inside the Try, so on success the Finally check
            ' finds Nothing and does not close it a second time.
            If DBConnection Is Nothing = False Then
                DBConnection.Close()
            End If

            DBConnection = Nothing

        Catch ex As Exception
            strMessage = ex.Message
            bsMessageBox(strMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            If DBConnection Is Nothing = False Then
                DBConnection.Close()
            End If
            DBConnection = Nothing
            Cursor = Cursors.Default
        End Try

    End Sub


#End Region

#Region " Field Selection "

    ''' <summary>
    ''' Columns are loaded each time the page is reached going forward, so choosing another table
    ''' and returning shows its columns.
    ''' </summary>
    Private Sub SelectFieldsPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectFieldsPage.ShowFromNext
        LoadAvailableFields()
    End Sub

    ''' <summary>
    ''' Adds each highlighted available field that is not already chosen, then selects the last
    ''' chosen entry. For example, with "Id" already chosen and "Id" and "Name" highlighted, only
    ''' "Name" is added.
    ''' </summary>
    Private Sub btnSelectOneFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOneFld.Click
        Dim pos As Integer
        Dim selItem As String

        For pos = 0 To alFields.SelectedIndices.Count - 1
            selItem = alFields.Items(alFields.SelectedIndices(pos))
            If slFields.Items.IndexOf(selItem) = -1 Then
                slFields.Items.Add(selItem)
            End If
        Next
        slFields.SelectedIndex = slFields.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Replaces the chosen list with every available field in schema order, discarding any order
    ''' set with the move buttons.
    ''' </summary>
    Private Sub btnSelectAllFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllFld.Click
        Dim pos As Integer
        slFields.Items.Clear()
        For pos = 0 To alFields.Items.Count - 1
            slFields.Items.Add(alFields.Items(pos))
        Next
    End Sub

    ''' <summary>
    ''' The selected values are copied before anything is removed because each removal shifts the
    ''' indices in SelectedIndices. Removal goes by value, so the first entry with each text is
    ''' removed.
    ''' </summary>
    Private Sub btnRemoveOneFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveOneFld.Click
        Dim pos As Integer
        Dim selItem() As String

        If slFields.SelectedIndex >= 0 Then
            ReDim selItem(slFields.SelectedIndices.Count)
            For pos = 0 To slFields.SelectedIndices.Count - 1
                selItem(pos) = slFields.Items(slFields.SelectedIndices(pos))
            Next
            For pos = 0 To slFields.SelectedIndices.Count - 1
                slFields.Items.Remove(selItem(pos))
            Next
            ' The last entry is selected afterward so the list keeps a current item for the move
            ' and remove buttons.
            If slFields.Items.Count > 0 Then slFields.SelectedIndex = slFields.Items.Count - 1
        End If
    End Sub

    Private Sub btnRemoveAllFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllFld.Click
        slFields.Items.Clear()
    End Sub

    Private Sub alFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles alFields.DoubleClick
        btnSelectOneFld_Click(sender, e)
    End Sub

    Private Sub slFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles slFields.DoubleClick
        btnRemoveOneFld_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Moves the single selected field up one place by inserting a copy above it and removing the
    ''' original. Multiple or no selection, or the top entry, is ignored.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        Dim newPos As Integer

        If slFields.SelectedIndices.Count <> 1 Then Exit Sub
        If slFields.SelectedIndex = 0 Then Exit Sub
        newPos = slFields.SelectedIndex - 1
        ' The original now sits one below the copy; its index is taken from newPos because Mono's
        ' list box does not move the selection with an inserted item.
        slFields.Items.Insert(newPos, slFields.Items(slFields.SelectedIndex))
        ' Worked case: A,B,C with C at 2 gives newPos 1; inserting C at 1 gives A,C,B,C, and
        ' removing index 3 leaves A,C,B with C selected at 1.
        slFields.Items.RemoveAt(newPos + 2)
        slFields.SelectedIndex = newPos
    End Sub

    ''' <summary>
    ''' Moves the single selected field down one place. The selected index is still correct at the
    ''' removal because the copy was inserted below it.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Dim newPos As Integer

        If slFields.SelectedIndices.Count <> 1 Then Exit Sub
        If slFields.SelectedIndex = slFields.Items.Count - 1 Then Exit Sub
        ' The copy goes two slots down while the original still holds its slot; removing the
        ' original moves the copy up one.
        newPos = slFields.SelectedIndex + 2
        slFields.Items.Insert(newPos, slFields.Items(slFields.SelectedIndex))
        slFields.Items.RemoveAt(slFields.SelectedIndex)
        ' Worked case: A,B,C with B at 1 gives newPos 3; the insert gives A,C,B,C, wait, A,B,C,B,
        ' the removal at 1 gives A,C,B, and index 2 is selected.
        slFields.SelectedIndex = newPos - 1
    End Sub

    ''' <summary>
    ''' Runs the SQL text in the query box against the current source and shows the rows, after
    ''' asking for a timeout unless the skip file exists.
    ''' </summary>
    Private Sub llPreviewTheData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llPreviewTheData.Click
        Dim [cstr] As String = ""
        Dim dbo As DatabaseClasses.DBInstance = Nothing
        Dim dt As DataTable
        Dim maxErrStr As String = ""
        Dim iTimeout As Integer
        Dim maxMin As NoteAndAskMaxTimeout

        Try
            Me.Cursor = Cursors.WaitCursor

            If rdoOLEDB.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                [cstr] = BuildOLEDBConnectString()
            End If
            If rdoODBC.Checked Then
                m_ConnectionType = ConnectionTypes.Odbc
                [cstr] = BuildODBCConnectString()
            End If
            If rdoMSSQL.Checked Then
                m_ConnectionType = ConnectionTypes.MsSql
                [cstr] = BuildMSSQLConnectString()
            End If
            If rdoOracle.Checked Then
                m_ConnectionType = ConnectionTypes.Oracle
                [cstr] = BuildOracleConnectString()
            End If
            If rdoExcel.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                [cstr] = BuildExcelConnectString()
            End If
            If rdoAccess.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                [cstr] = BuildAccessConnectString()
            End If
            ' A source given through the ConnectString property (no type button checked) keeps it.
            If [cstr] <> "" Then m_ConnectString = [cstr]

            ' The user is asked for a timeout when Globals.DontAskTimeoutFileExists returns False;
            ' cancelling that dialog (Status False) ends the preview before any connection is
            ' opened. When the file exists, 120 is used.
            maxMin = Nothing
            iTimeout = 60
            If Globals.DontAskTimeoutFileExists() = False Then
                maxMin = New NoteAndAskMaxTimeout
                maxMin.ShowDialog()
                If maxMin.Status = False Then Exit Sub
                iTimeout = maxMin.Timeout
                maxMin = Nothing
            Else
                iTimeout = 120
            End If

            dbo = New DatabaseClasses.DBInstance(m_ConnectString, m_ConnectionType)
            dbo.Connect()
            CreateConnectionObject(dbo)

            ' RunQuery reports query problems through maxErrStr rather than by throwing; a
            ' non-blank value is shown and the preview is skipped.
            dt = dbo.RunQuery(m_ConnectString, m_ConnectionType, txtSQLStatement.Text, iTimeout, maxErrStr)
            If maxErrStr Is Nothing Then maxErrStr = ""
            If maxErrStr.Trim <> "" Then
                bsMessageBox(maxErrStr, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
                Exit Sub
            End If
            If Not dt Is Nothing Then
                PreviewData(dt)
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            If Not dbo Is Nothing Then dbo.Close()
            dbo = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shows the rows in a modal preview form and disposes it afterward; the row count passed is
    ''' the full count of the table.
    ''' </summary>
    Private Sub PreviewData(ByVal dt As DataTable)
        Dim pdf As PreviewDataForm

        Try
            pdf = New PreviewDataForm
            pdf.SetDataSource(dt, dt.Rows.Count)
            pdf.SetTitle("Preview...")
            pdf.ShowDialog()
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            If Not pdf Is Nothing Then pdf.Dispose()
            pdf = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens a larger editor on the current SQL and copies its text back only when it reports
    ''' Status True, so a cancelled edit leaves the box unchanged.
    ''' </summary>
    Private Sub llExpandSQLWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llExpandSQLWindow.Click
        Dim tew As TextEditorWindow
        Try
            tew = New TextEditorWindow(txtSQLStatement.Text)
            tew.ShowDialog()
            If tew.Status Then txtSQLStatement.Text = tew.InputText
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            tew = Nothing
        End Try
    End Sub

#End Region

#Region " SelectDBPage "

    ''' <summary>
    ''' Puts keyboard focus on the catalog list as soon as the page appears.
    ''' </summary>
    Private Sub SelectDBPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectDBPage.ShowFromNext

        lstCatalogs.Select()

    End Sub

#End Region

#Region " SelectTablesPage "

    ''' <summary>
    ''' Back navigation mirrors the forward skip: file sources return to the file page, and server
    ''' sources return to the connection page when the catalog page was skipped (one database, ODBC
    ''' or Oracle). Otherwise e.Page is left as the wizard set it.
    ''' </summary>
    Private Sub SelectTablesPage_CloseFromBack(ByVal sender As Object, ByVal e As PageEventArgs) Handles SelectTablesPage.CloseFromBack

        If rdoExcel.Checked Or rdoAccess.Checked = True Then
            e.Page = FileConnectionPage
        Else
            If (lstCatalogs.ItemCount = 2) Or rdoODBC.Checked = True Or rdoOracle.Checked = True Then
                e.Page = ConnectionInfoPage
            End If
        End If

    End Sub

    ''' <summary>
    ''' The selected table is stored first, but SaveLocalDataObject then rebuilds the object and
    ''' takes it from lstTables again.
    ''' </summary>
    Private Sub SelectTablesPage_CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs) Handles SelectTablesPage.CloseFromNext

        If lstTables.SelectedIndex >= 0 Then
            m_LocalDataObject.SelectedTable = lstTables.Items(lstTables.SelectedIndex)
        End If

        SaveLocalDataObject()

    End Sub


#End Region

#Region " FinishedPage "

    ''' <summary>
    ''' Stores the final state, including the SQL text as shown, when the wizard finishes.
    ''' </summary>
    Private Sub FinishedPage_CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs) Handles FinishedPage.CloseFromNext

        SaveLocalDataObject()

    End Sub

    ''' <summary>
    ''' Brings every line break in the SQL to CR LF, then sets the SQL box to read-only or editable
    ''' for the chosen mode.
    ''' </summary>
    Private Sub FinishedPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinishedPage.ShowFromNext

        Dim strSQL As String = ""
        Dim strToReplace As String = vbNewLine
        Dim strReplaceWith As String = vbLf

        Try

            If txtSQLStatement.Text.Trim <> "" Then
                strSQL = txtSQLStatement.Text
                ' Two passes avoid doubling: "a LF b CRLF c" first becomes "a LF b LF c", then "a
                ' CRLF b CRLF c", so existing CR LF pairs stay single.
                strSQL = strSQL.Replace(strToReplace, strReplaceWith)
                strSQL = strSQL.Replace(strReplaceWith, strToReplace)
                txtSQLStatement.Text = strSQL
            End If

        Catch ex As Exception

        End Try

        ' Same state as rdoAutoOrSupplySQL_SelectedIndexChanged; in generated mode the SQL is
        ' rebuilt so it matches the current field and table choices.
        If rdoAutoOrSupplySQL.SelectedIndex = 0 Then
            txtSQLStatement.Properties.ReadOnly = True
            txtSQLStatement.BackColor = Color.LightYellow
            llExpandSQLWindow.Visible = False
            BuildSQLStatement()
        Else
            txtSQLStatement.Properties.ReadOnly = False
            txtSQLStatement.BackColor = Color.White
            llExpandSQLWindow.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Switching to generated mode overwrites the SQL box with a freshly built statement; switching
    ''' to manual keeps the text and makes it editable.
    ''' </summary>
    Private Sub rdoAutoOrSupplySQL_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAutoOrSupplySQL.SelectedIndexChanged

        If rdoAutoOrSupplySQL.SelectedIndex = 0 Then
            txtSQLStatement.Properties.ReadOnly = True
            txtSQLStatement.BackColor = Color.LightYellow
            llExpandSQLWindow.Visible = False
            BuildSQLStatement()
        Else
            txtSQLStatement.Properties.ReadOnly = False
            txtSQLStatement.BackColor = Color.White
            llExpandSQLWindow.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Writes a SELECT over the chosen fields and the selected table into the SQL box. For example,
    ''' fields "Id" and "First Name" from Excel sheet "People" give "SELECT Id, [First Name] FROM
    ''' [People]".
    ''' </summary>
    Private Sub BuildSQLStatement()
        Dim strTable As String
        Dim intFieldCount As Integer
        Dim strField As String
        Dim blnFirst As Boolean
        Dim strSQL As String = ""
        Dim strVal As String = ""
        Dim strSelectFields As String
        Dim intLB As Integer

        intFieldCount = 0
        blnFirst = True
        strSelectFields = ""
        strVal = ""
        intLB = 0

        strTable = ""

        If slFields.Items.Count > 0 Then

            For intLB = 0 To slFields.Items.Count - 1

                If blnFirst = True Then
                    blnFirst = False
                Else
                    ' strVal is empty only for the first field, so every later field is preceded
                    ' by a comma and a space.
                    strVal = ", "
                End If

                strField = slFields.Items(intLB).ToString()

                If strField Is Nothing = True Then
                    strField = ""
                End If

                ' Only field names containing a space are bracketed; other characters are left as
                ' they are.
                If InStr(strField, " ") > 0 Then
                    strField = "[" & strField & "]"
                End If

                strSelectFields = strSelectFields & strVal & strField
                intFieldCount += 1

            Next

        End If

        If lstTables.SelectedIndex >= 0 Then

            strTable = lstTables.Items(lstTables.SelectedIndex)
            If rdoExcel.Checked = True Then
                strTable = "[" & strTable.Trim() & "]"
            End If

        End If

        strSQL = "SELECT " + strSelectFields + " FROM " + strTable

        txtSQLStatement.Text = strSQL

    End Sub

    ''' <summary>
    ''' Cancelling marks the wizard result as failed through m_Status.
    ''' </summary>
    Private Sub Wizard1_CloseFromCancel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Wizard1.CloseFromCancel

        m_Status = False

    End Sub

#End Region

#Region " Other Code "

    ''' <summary>
    ''' Filters the table list with the VB Like operator, where * matches any run of characters, ?
    ''' matches one character and # matches one digit. For example, "dbo.Cust*" keeps
    ''' "dbo.Customers". A blank filter becomes "*", which keeps every table.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click

        Dim strTable As String = ""
        Dim intCount As Integer = 0
        Dim tblList() As String = Nothing

        Try

            Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()


            If txtFilter.Text.Trim() = "" Then
                txtFilter.Text = "*"
            End If

            If Not m_OrigTablesList Is Nothing Then

                lstTables.Items.Clear()

                ' Matching always runs against m_OrigTablesList rather than the visible list, so
                ' successive filters replace each other instead of narrowing further.
                For Each strTable In m_OrigTablesList
                    If strTable Like txtFilter.Text Then
                        ReDim Preserve tblList(intCount)
                        tblList(intCount) = strTable
                        intCount = intCount + 1
                    End If
                Next

                ' tblList stays Nothing when nothing matches, so the list is left empty and the
                ' count shows 0.
                If Not tblList Is Nothing Then
                    lstTables.Items.AddRange(tblList)
                End If

                lblTableCount.Text = "Count: " & intCount

            End If

        Catch ex As Exception
            ' A malformed pattern such as "[a" makes Like throw; the label then shows whatever the
            ' list still holds.
            lblTableCount.Text = "Count: " & lstTables.Items.Count
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")

        Finally
            Cursor = Cursors.Default
            lstTables.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Restores every name from m_OrigTablesList in load order; the filter text box is not cleared.
    ''' </summary>
    Private Sub btnShowAllTables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowAllTables.Click

        Dim strTable As String = ""
        Dim intCount As Integer = 0

        Try

            Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()

            If Not m_OrigTablesList Is Nothing Then

                lstTables.Items.Clear()
                For Each strTable In m_OrigTablesList
                    lstTables.Items.Add(strTable)
                    intCount = intCount + 1
                Next
                lblTableCount.Text = "Count: " & intCount

            End If

        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
            lstTables.EndUpdate()
        End Try

    End Sub


    Private Sub cboDrivers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDrivers.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub txtServer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServer.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub txtUserName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub txtOtherParams_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherParams.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub txtCatalog_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCatalog.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub txtFilter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.GotFocus

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

#End Region

#Region " Favorites "

    Private Sub lblDriver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDriver.Click

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub lblOtherParams_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOtherParams.Click

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub lblPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPassword.Click

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub lblServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServer.Click

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    Private Sub lblUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUsername.Click

        If ddFavs.Height > 50 Then
            ddFavs.SwitchStatus()
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick the Excel or Access file, with the file types offered depending on which
    ''' source button is checked. FilterIndex 1 is the first filter entry, the older file format.
    ''' CheckFileExists keeps a missing file from being returned.
    ''' </summary>
    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click

        Dim dlgOFD As New OpenFileDialog
        Dim strFilename As String = ""
        Dim ea As EventArgs = Nothing
        Dim strFilter As String = ""
        Dim strMessage As String

        Try
            If rdoExcel.Checked = True Then
                strFilter = "Excel 97-2003 Workbook (*.xls)|*.xls|Excel 2007 Workbook|*.xlsx|All files (*.*)|*.*"
            ElseIf rdoAccess.Checked = True Then
                strFilter = "Access 97-2003 Database (*.mdb)|*.mdb|Access 2007 Database|*.accdb|All files (*.*)|*.*"
            End If

            dlgOFD.Filter = strFilter
            dlgOFD.FilterIndex = 1
            dlgOFD.RestoreDirectory = True
            dlgOFD.CheckFileExists = True

            If (dlgOFD.ShowDialog() = DialogResult.OK) Then
                strFilename = dlgOFD.FileName
                txtOfficeFileName.Text = strFilename
            End If

        Catch ex As Exception
            strMessage = ProcessException(ex, "Select File")
            bsMessageBox(strMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        End Try

    End Sub

#End Region

End Class
