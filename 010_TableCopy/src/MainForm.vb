' Drives a wizard that copies the chosen tables from one database connection to another. Each
' side's database type combo runs HideShowForDbType, which switches that side's fields between
' server, file and DSN layouts. The same change resets the quote characters in m_Options and picks
' a default type mapping. BuildConnectionObject reads one side's controls into a ConnectionObject,
' which is then used to test a connection, list catalogs, list the source tables when Next leaves
' the source page, and start the copy. btnStart_Click validates, collects the checked tables and
' runs CopyTables asynchronously, while Timer1 refreshes the status grid until CompletedEvent
' stops it and enables Start again.
Imports BrasaZa

Public Class MainForm

    ''' <summary>
    ''' Tells the shared helpers which side's controls to work on; Source is 0 and Destination
    ''' follows as 1.
    ''' </summary>
    Public Enum Locations
        Source = 0
        Destination
    End Enum

#Region "Private Class Data Members"
    Private m_SourceCO As ConnectionObject
    Private m_DestCO As ConnectionObject
    Private m_SelectedTableList As ArrayList
    ''' <summary>
    ''' A DBInstance built with no connection. Here it only lists the supported databases, converts
    ''' between descriptive type names and ConnectionTypes values, and gives mapping descriptors.
    ''' </summary>
    Private dbHelper As New BrasaZa.DatabaseClasses.DBInstance
    ''' <summary>
    ''' Line break placed between parts of message box text.
    ''' </summary>
    Private nl As String = vbCrLf
    ''' <summary>
    ''' The copy run made by the latest Start. It stays set after the run ends, so View Log can read
    ''' LastRunLog and the grid keeps its StatusTable. It is Nothing until the first Start, and
    ''' btnViewLog_Click and RefreshStatusGridData both check for that.
    ''' </summary>
    Private m_CopyTables As BrasaZa.CopyTables
    ''' <summary>
    ''' Set by Stop, and read and cleared by CompletedEvent to choose between the Stopped and
    ''' Completed messages; Start also clears it before each run.
    ''' </summary>
    Private m_StopClicked As Boolean = False
    ''' <summary>
    ''' True while a favorite connection is being copied into the controls; InitDatabaseTypesLists
    ''' returns at once while it is set.
    ''' </summary>
    Private m_IsLoading As Boolean
    ''' <summary>
    ''' Copy options handed to CopyTables. The options dialog, the quote-character defaults on each
    ''' type change and Start's Excel and Access rules all write here, and every change carries over
    ''' to later runs.
    ''' </summary>
    Private m_Options As New BrasaZa.CopyTablesOptions
    ''' <summary>
    ''' Type combo values seen on the previous HideShowForDbType call, kept so that call can tell
    ''' whether a side's type really changed.
    ''' </summary>
    Private m_LastSourceDbType As Object
    Private m_LastDestDbType As Object
#End Region

#Region "Constructor / Load / Display"
    ''' <summary>
    ''' Shows the process bitness: IntPtr.Size is 8 bytes in a 64-bit process and 4 in a 32-bit one.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Try
            lblBitness.Text = ""
            If (IntPtr.Size = 8) Then
                lblBitness.Text = "64-bit"
            Else
                lblBitness.Text = "32-bit"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared first because InitDatabaseTypesLists does nothing while this flag is True. The
        ' type and mapping combos are filled before HideShowForDbType, so the first layout matches
        ' whatever values the combos hold at start.
        m_IsLoading = False
        InitDatabaseTypesLists()
        InitDatabaseMappingLists()
        HideShowForDbType()
    End Sub

    ''' <summary>
    ''' Adds each supported database description to both type combos. Items are appended without
    ''' clearing first, and Load is the only caller shown. Any exception is swallowed, which leaves
    ''' the combos empty or partly filled.
    ''' </summary>
    Private Sub InitDatabaseTypesLists()
        Dim item As String = ""
        If m_IsLoading Then Exit Sub
        Dim dbsuport As ArrayList
        Try
            dbsuport = dbHelper.GetSupportedDatabasesListDescriptive
            If Not (dbsuport Is Nothing) Then
                For Each item In dbsuport
                    cboSourceDatabaseType.Properties.Items.Add(item)
                    cboDestDatabaseType.Properties.Items.Add(item)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads both mapping combos from DatabaseTypeMapping.txt in the application folder and puts
    ''' back each combo's previous selection. Load calls it, and so does the mappings dialog
    ''' handler, so edits to the file appear without a restart.
    ''' </summary>
    Public Sub InitDatabaseMappingLists()
        Dim dbmList As New ArrayList
        Dim item As String = ""
        Dim dtm As BrasaZa.DatabaseTypesMatrix
        Dim s, d As String
        Dim srcMappingValue, destMappingValue As String

        s = ""
        d = ""

        Try
            ' Both selections are saved first because clearing the items below would otherwise
            ' lose them.
            srcMappingValue = cboSourceMappingType.EditValue
            destMappingValue = cboDestMappingType.EditValue

            Dim FileName As String = System.AppDomain.CurrentDomain.BaseDirectory
            ' Adds a missing trailing backslash before the file name is appended, so X:\App
            ' becomes X:\App\DatabaseTypeMapping.txt instead of X:\AppDatabaseTypeMapping.txt.
            If FileName(FileName.Length - 1) <> "\" Then FileName = FileName & "\"
            FileName = FileName & "DatabaseTypeMapping.txt"
            dtm = New BrasaZa.DatabaseTypesMatrix(FileName)
            ' ReadFile has to run before GetSortedDatabaseList, which lists the mappings read from
            ' the file.
            dtm.ReadFile()

            dbmList = Nothing
            dbmList = dtm.GetSortedDatabaseList()

            cboSourceMappingType.Properties.Items.Clear()
            cboDestMappingType.Properties.Items.Clear()

            If Not (dbmList Is Nothing) Then
                For Each item In dbmList
                    cboSourceMappingType.Properties.Items.Add(item)
                    cboDestMappingType.Properties.Items.Add(item)
                Next
            End If

            ' An empty combo yields Nothing, which is turned into an empty string so Trim can run.
            ' Only a non-blank earlier value is written back to the combo.
            If (srcMappingValue Is Nothing) Then
                srcMappingValue = ""
            End If
            If (srcMappingValue.Trim <> "") Then
                cboSourceMappingType.EditValue = srcMappingValue
            End If

            If (destMappingValue Is Nothing) Then
                destMappingValue = ""
            End If

            If (destMappingValue.Trim <> "") Then
                cboDestMappingType.EditValue = destMappingValue
            End If


        Catch ex As Exception
            ' Any exception from reading the file or filling the combos is shown to the user, and
            ' the combos can be left cleared.
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            dtm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets one side's mapping combo to the descriptor DBInstance gives for that side's database
    ''' type, so picking a type also picks its default mapping. Because the Catch is empty, an
    ''' exception leaves the mapping combo unchanged.
    ''' </summary>
    Private Sub TryMapDatabaseMapping(ByVal Loc As Locations)
        Dim ct As ConnectionTypes
        Dim mappingValue As String = ""

        Try
            If Loc = Locations.Source Then
                ct = dbHelper.GetConnectionTypeFromDescriptiveName(cboSourceDatabaseType.EditValue)
            Else
                ct = dbHelper.GetConnectionTypeFromDescriptiveName(cboDestDatabaseType.EditValue)
            End If

            mappingValue = dbHelper.GetDataTypeConversionMatrixDescriptor(ct)
            If Loc = Locations.Source Then
                cboSourceMappingType.EditValue = mappingValue
            Else
                cboDestMappingType.EditValue = mappingValue
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub HideShowForDbType()

        ' Each side is compared with the value from the previous call, so the Access and Excel
        ' driver defaults below fire only when that side's type has really changed. For example,
        ' changing the Destination type re-runs the Source block with sourceTypeChanged False,
        ' which keeps the user's Source driver and Other Params.
        Dim sourceTypeChanged As Boolean = Not Object.Equals(cboSourceDatabaseType.EditValue, m_LastSourceDbType)
        Dim destTypeChanged As Boolean = Not Object.Equals(cboDestDatabaseType.EditValue, m_LastDestDbType)
        ' Stored before the layout work starts. A second call with the same combo values therefore
        ' finds nothing changed and keeps the driver and Other Params, as with the explicit call
        ' in the favorites handlers after the type change event has already run.
        m_LastSourceDbType = cboSourceDatabaseType.EditValue
        m_LastDestDbType = cboDestDatabaseType.EditValue

        ' Server-style defaults for Source: no file browse button, a Server label, and the driver
        ' and catalog fields shown, before the per-type changes below.
        btnSourceGetFile.Visible = False
        lblSourceServer.Text = "Server: "
        lblSourceServer.Visible = True
        txtSourceServer.Visible = True

        lblSourceDriver.Text = "Driver: "
        lblSourceDriver.Visible = True
        cboSourceDrivers.Visible = True

        lblSourceCatalog.Visible = True
        txtSourceCatalog.Visible = True
        btnGetSourceCatalogs.Visible = True

        '-- Destination

        btnDestGetFile.Visible = False
        lblDestServer.Text = "Server: "
        lblDestServer.Visible = True
        txtDestServer.Visible = True

        lblDestDriver.Text = "Driver: "
        lblDestDriver.Visible = True
        cboDestDrivers.Visible = True

        lblDestCatalog.Visible = True
        txtDestCatalog.Visible = True
        btnGetDestCatalogs.Visible = True

        ' Both sides are first reset to the server-style layout and then adjusted per type. A
        ' change to either database type therefore re-runs both Select blocks. For Access or Excel
        ' the driver and Other Params are reset only when that side's type has changed.
        Select Case dbHelper.GetConnectionTypeFromDescriptiveName(cboSourceDatabaseType.EditValue)

            ' A file-based type: the Server box holds the database file path picked with the
            ' browse button, and the catalog is cleared and hidden.
            Case ConnectionTypes.Access
                btnSourceGetFile.Visible = True
                lblSourceServer.Text = "File: "
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = True
                cboSourceDrivers.Visible = True
                txtSourceCatalog.Text = ""
                lblSourceCatalog.Visible = False
                txtSourceCatalog.Visible = False
                If sourceTypeChanged Then
                    FillOleDbList(Locations.Source)
                    ' Picks the provider by its listed name after FillOleDbList has reloaded the
                    ' items. This assignment also raises cboSourceDrivers_EditValueChanged, which
                    ' does nothing for Access.
                    cboSourceDrivers.EditValue = "Microsoft Office 12.0 Access Database Engine OLE DB Provider"
                    txtSourceOtherParams.Text = ""
                End If

            ' Same file layout as Access, but Other Params gets Excel 12.0 extended properties
            ' with HDR=YES, which tells the provider to read the first worksheet row as column
            ' names.
            Case ConnectionTypes.Excel
                btnSourceGetFile.Visible = True
                lblSourceServer.Text = "File: "
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = True
                cboSourceDrivers.Visible = True
                txtSourceCatalog.Text = ""
                lblSourceCatalog.Visible = False
                txtSourceCatalog.Visible = False
                If sourceTypeChanged Then
                    FillOleDbList(Locations.Source)
                    cboSourceDrivers.EditValue = "Microsoft Office 12.0 Access Database Engine OLE DB Provider"
                    ' Setting the driver above already fired cboSourceDrivers_EditValueChanged,
                    ' which writes this same string for that provider. The explicit assignment
                    ' also covers the case where the driver value did not change, so no event
                    ' fired.
                    txtSourceOtherParams.Text = "Extended Properties=""Excel 12.0;HDR=YES"""
                End If

            ' Server, catalog and the catalog browse button keep their defaults, and only the
            ' driver picker is hidden. BuildConnectionObject sends an empty Driver for this type
            ' anyway.
            Case ConnectionTypes.MsSql
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = False
                cboSourceDrivers.Visible = False

            Case ConnectionTypes.MySQL
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = False
                cboSourceDrivers.Visible = False

            ' The DSN name alone identifies the target, so the server and catalog are hidden, the
            ' driver label reads DSN and the combo is filled with DSN names.
            Case ConnectionTypes.Odbc
                lblSourceServer.Visible = False
                txtSourceServer.Visible = False
                lblSourceDriver.Text = "DSN: "
                lblSourceDriver.Visible = True
                cboSourceDrivers.Visible = True
                lblSourceCatalog.Visible = False
                txtSourceCatalog.Visible = False
                txtSourceCatalog.Text = ""
                btnGetSourceCatalogs.Visible = False
                ' Runs on every layout pass, not only on a type change, so the DSN list is rebuilt
                ' each time either side's type changes.
                FillODBCList(Locations.Source)

            ' Server and catalog keep the default layout; the provider list is rebuilt on every
            ' pass, like the DSN list.
            Case ConnectionTypes.Oledb
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = True
                cboSourceDrivers.Visible = True

                FillOleDbList(Locations.Source)

            ' The Server box is relabelled SID, and the catalog box and its browse button are
            ' cleared and hidden.
            Case ConnectionTypes.Oracle
                lblSourceServer.Text = "SID: "
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = False
                cboSourceDrivers.Visible = False
                txtSourceCatalog.Text = ""
                lblSourceCatalog.Visible = False
                txtSourceCatalog.Visible = False
                btnGetSourceCatalogs.Visible = False

            ' Treated as a single file with no driver and no catalog, so only the file path in the
            ' Server box describes the connection.
            Case ConnectionTypes.SqlLite
                btnSourceGetFile.Visible = True
                lblSourceServer.Text = "File: "
                lblSourceDriver.Text = "Driver: "
                lblSourceDriver.Visible = False
                cboSourceDrivers.Visible = False
                lblSourceCatalog.Visible = False
                txtSourceCatalog.Text = ""
                txtSourceCatalog.Visible = False
                btnGetSourceCatalogs.Visible = False

        End Select

        ' Same rules as the Source block, applied to the Destination controls and gated by
        ' destTypeChanged.
        Select Case dbHelper.GetConnectionTypeFromDescriptiveName(cboDestDatabaseType.EditValue)

            Case ConnectionTypes.Access
                btnDestGetFile.Visible = True
                lblDestServer.Text = "File: "
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = True
                cboDestDrivers.Visible = True
                txtDestCatalog.Text = ""
                lblDestCatalog.Visible = False
                txtDestCatalog.Visible = False
                If destTypeChanged Then
                    FillOleDbList(Locations.Destination)
                    cboDestDrivers.EditValue = "Microsoft Office 12.0 Access Database Engine OLE DB Provider"
                    txtDestOtherParams.Text = ""
                End If

            Case ConnectionTypes.Excel
                btnDestGetFile.Visible = True
                lblDestServer.Text = "File: "
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = True
                cboDestDrivers.Visible = True
                txtDestCatalog.Text = ""
                lblDestCatalog.Visible = False
                txtDestCatalog.Visible = False
                If destTypeChanged Then
                    FillOleDbList(Locations.Destination)
                    cboDestDrivers.EditValue = "Microsoft Office 12.0 Access Database Engine OLE DB Provider"
                    txtDestOtherParams.Text = "Extended Properties=""Excel 12.0;HDR=YES"""
                End If

            Case ConnectionTypes.MsSql
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = False
                cboDestDrivers.Visible = False

            Case ConnectionTypes.MySQL
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = False
                cboDestDrivers.Visible = False

            Case ConnectionTypes.Odbc
                lblDestServer.Visible = False
                txtDestServer.Visible = False
                lblDestDriver.Text = "DSN: "
                lblDestDriver.Visible = True
                cboDestDrivers.Visible = True
                lblDestCatalog.Visible = False
                txtDestCatalog.Visible = False
                txtDestCatalog.Text = ""
                btnGetDestCatalogs.Visible = False
                FillODBCList(Locations.Destination)

            Case ConnectionTypes.Oledb
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = True
                cboDestDrivers.Visible = True
                FillOleDbList(Locations.Destination)

            Case ConnectionTypes.Oracle
                lblDestServer.Text = "SID: "
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = False
                cboDestDrivers.Visible = False
                txtDestCatalog.Text = ""
                lblDestCatalog.Visible = False
                txtDestCatalog.Visible = False
                btnGetDestCatalogs.Visible = False

            Case ConnectionTypes.SqlLite
                btnDestGetFile.Visible = True
                lblDestServer.Text = "File: "
                lblDestDriver.Text = "Driver: "
                lblDestDriver.Visible = False
                cboDestDrivers.Visible = False
                lblDestCatalog.Visible = False
                txtDestCatalog.Text = ""
                txtDestCatalog.Visible = False
                btnGetDestCatalogs.Visible = False

        End Select

    End Sub

    ''' <summary>
    ''' Connects with the current Source settings and fills lstTables with one unchecked entry per
    ''' distinct canonical table name, in sorted order. It runs each time Next leaves the source
    ''' page, so the list is rebuilt and earlier checks are lost.
    ''' </summary>
    Private Sub FillSourceTablesList()

        Dim conn As System.Data.Common.DBConnection = Nothing
        Dim sourceCo As ConnectionObject
        Dim dbh As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim tableList As BrasaZa.DatabaseClasses.TableObject
        Dim listItem As String = ""
        Dim isExcel As Boolean = False
        Dim filter As String = "*"
        Dim dict As New SortedList()
        Dim tableQuery As BrasaZa.DatabaseClasses.TableCollection

        Try

            Me.Cursor = Cursors.WaitCursor

            '-- Clear the existing table list
            lstTables.Items.Clear()

            '-- Build connectionObject for source.
            sourceCo = BuildConnectionObject(Locations.Source)
            ' Excel needs its table names wrapped in brackets when they are listed below.
            If sourceCo.ConnectionType = ConnectionTypes.Excel Then
                isExcel = True
            Else
                isExcel = False
            End If

            dbh = New BrasaZa.DatabaseClasses.DBInstance(sourceCo.BuildConnectString, sourceCo.ConnectionType)
            conn = dbh.Connect

            ' Connecting is accepted as well as Open. Any other state leaves the list empty and
            ' shows no message.
            If (conn.State = ConnectionState.Open) Or (conn.State = ConnectionState.Connecting) Then

                filter = txtSourceFilter.Text
                ' A null or blank filter becomes "*", so a filter of "  " lists every table.
                If filter Is Nothing Then filter = "*"
                If filter.Trim() = "" Then filter = "*"

                tableQuery = dbh.GetTables(filter)

                If Not (tableQuery Is Nothing) Then
                    '-- Make sure we only add distinct items to our list... filter out schemas, duplicate tables names, etc.,
                    '   leaving us a single list of canonical table names

                    For Each tableList In tableQuery
                        ' A SortedList keeps the names in alphabetical order for the list box. The
                        ' canonical name is both the lookup key and the stored key.
                        If dict.Item(tableList.CanonicalTableName) Is Nothing Then
                            ' SortedList's indexer returns Nothing for a missing key, so a second
                            ' table with the same canonical name is skipped rather than making Add
                            ' throw on a duplicate key.
                            dict.Add(key:=tableList.CanonicalTableName, value:=tableList.CanonicalTableName)
                        End If
                    Next

                    '-- Write out final dictionary to result list box
                    For Each listItem In dict.Values
                        If isExcel Then
                            ' An Excel name such as Data is listed as [Data], and that bracketed
                            ' text is exactly what Start later passes to CopyTables.
                            listItem = "[" & listItem & "]"
                        End If
                        lstTables.Items.Add(listItem, CheckState.Unchecked)
                    Next

                End If
            End If
        Catch ex As Exception
            ' The cursor is reset before the message box so the dialog is not shown with the wait
            ' cursor.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            ' The connection and the DBInstance are both closed whether listing succeeded, failed
            ' or found nothing.
            Me.Cursor = Cursors.Default
            If Not (conn Is Nothing) Then
                conn.Close()
                conn.Dispose()
                conn = Nothing
            End If
            If Not (dbh Is Nothing) Then
                dbh.Close()
                dbh = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Replaces one side's driver combo items with the distinct DSN names from ODBCHelper, in
    ''' sorted order. The combo is cleared first, so a False result or an exception, which is
    ''' swallowed here, leaves it empty.
    ''' </summary>
    Private Sub FillODBCList(ByVal Loc As Locations)
        Dim dict As New SortedList()
        Dim dr As DataRow = Nothing
        Dim item As String = ""
        Dim result As Boolean
        Dim odbcHelper As BrasaZa.DatabaseClasses.ODBCHelper

        Try

            Select Case Loc
                Case Locations.Source
                    cboSourceDrivers.Properties.Items.Clear()

                Case Locations.Destination
                    cboDestDrivers.Properties.Items.Clear()
            End Select

            odbcHelper = New BrasaZa.DatabaseClasses.ODBCHelper

            result = odbcHelper.BuildDSNDataTable()
            If result = True Then

                For Each dr In odbcHelper.DSNDataTable.Rows
                    ' Null names are skipped and the SortedList lookup drops repeats, so a DSN
                    ' that appears in two rows is listed once.
                    If Not (IsDBNull(dr("DSN_NAME"))) Then
                        If (dict.Item(dr("DSN_NAME")) Is Nothing) Then
                            dict.Add(key:=dr("DSN_NAME"), value:=dr("DSN_NAME"))
                        End If
                    End If
                Next

                For Each item In dict.Values
                    If item IsNot Nothing Then
                        Select Case Loc
                            Case Locations.Source
                                cboSourceDrivers.Properties.Items.Add(item)

                            Case Locations.Destination
                                cboDestDrivers.Properties.Items.Add(item)
                        End Select
                    End If
                Next
            End If

        Catch ex As Exception

        Finally
            odbcHelper = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Follows the pattern of FillODBCList, but reads provider names from OLEDBHelper's
    ''' ProviderTable and reports errors with the method name added.
    ''' </summary>
    Private Sub FillOleDbList(ByVal Loc As Locations)
        Dim dict As New SortedList()
        Dim dr As DataRow = Nothing
        Dim item As String = ""
        Dim result As Boolean = False
        Dim oh As BrasaZa.DatabaseClasses.OLEDBHelper

        Try
            Select Case Loc
                Case Locations.Source
                    cboSourceDrivers.Properties.Items.Clear()
                Case Locations.Destination
                    cboDestDrivers.Properties.Items.Clear()
            End Select

            oh = New BrasaZa.DatabaseClasses.OLEDBHelper
            ' A False result leaves the just-cleared combo empty and shows no message.
            result = oh.BuildDSNDataTable()
            If result = True Then
                For Each dr In oh.ProviderTable.Rows
                    If Not (IsDBNull(dr("OLEDB_PROVIDER"))) Then
                        If (dict.Item(dr("OLEDB_PROVIDER")) Is Nothing) Then
                            dict.Add(key:=dr("OLEDB_PROVIDER"), value:=dr("OLEDB_PROVIDER"))
                        End If
                    End If
                Next

                For Each item In dict.Values
                    If item IsNot Nothing Then
                        Select Case Loc

                            Case Locations.Source
                                cboSourceDrivers.Properties.Items.Add(item)

                            Case Locations.Destination
                                cboDestDrivers.Properties.Items.Add(item)

                        End Select
                    End If
                Next

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & nl & "[FillOleDbList()]")
        Finally
            oh = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens a connection with the given settings only to report the outcome. Open or Connecting
    ''' counts as success, any other state is shown by name, and an exception shows its message. The
    ''' connection and the DBInstance are closed in Finally in every case.
    ''' </summary>
    Private Sub TestConnection(ByVal co As ConnectionObject)

        Dim conn As System.Data.Common.DBConnection = Nothing
        Dim dbh As BrasaZa.DatabaseClasses.DBInstance = Nothing

        Try

            Me.Cursor = Cursors.WaitCursor

            dbh = New BrasaZa.DatabaseClasses.DBInstance(co.BuildConnectString, co.ConnectionType)
            conn = dbh.Connect

            If (conn.State = ConnectionState.Open) Or (conn.State = ConnectionState.Connecting) Then
                Me.Cursor = Cursors.Default
                NorteVo.Globals.bsMessageBox("Connection successful!", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
            Else
                Me.Cursor = Cursors.Default
                NorteVo.Globals.bsMessageBox("Connection attempt returned a status of: " & conn.State.ToString(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
            If Not (conn Is Nothing) Then
                conn.Close()
                conn.Dispose()
                conn = Nothing
            End If
            If Not (dbh Is Nothing) Then
                dbh.Close()
                dbh = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies one side's controls into a new ConnectionObject. Driver comes from the driver combo
    ''' only for Access, Odbc, Oledb and Excel, and for Odbc that combo holds the DSN name. Every
    ''' other type gets an empty Driver even if the combo still holds an old value. Hidden text
    ''' boxes are still copied, which is why the layout code clears catalog boxes it hides.
    ''' </summary>
    Private Function BuildConnectionObject(ByVal Loc As Locations) As ConnectionObject

        Dim co As New ConnectionObject

        Select Case Loc

            Case Locations.Source

                co.ConnectionType = dbHelper.GetConnectionTypeFromDescriptiveName(cboSourceDatabaseType.EditValue)

                Select Case co.ConnectionType

                    Case ConnectionTypes.Access, _
                            ConnectionTypes.Odbc, _
                            ConnectionTypes.Oledb, _
                            ConnectionTypes.Excel
                        co.Driver = cboSourceDrivers.EditValue

                    Case Else
                        co.Driver = ""

                End Select

                ' EditValue is Nothing when no mapping is selected, and it is passed on unchanged.
                co.DatabaseMatrixMapping = cboSourceMappingType.EditValue
                co.Server = txtSourceServer.Text
                co.UserName = txtSourceUserName.Text
                co.Password = txtSourcePassword.Text
                co.OtherParams = txtSourceOtherParams.Text
                co.Catalog = txtSourceCatalog.Text
                co.DefaultDateFormat = cboSourceDateFormat.EditValue

            Case Locations.Destination

                co.ConnectionType = dbHelper.GetConnectionTypeFromDescriptiveName(cboDestDatabaseType.EditValue)

                Select Case co.ConnectionType

                    Case ConnectionTypes.Access, _
                            ConnectionTypes.Odbc, _
                            ConnectionTypes.Oledb, _
                            ConnectionTypes.Excel
                        co.Driver = cboDestDrivers.EditValue

                    Case Else
                        co.Driver = ""

                End Select

                co.DatabaseMatrixMapping = cboDestMappingType.EditValue
                co.Server = txtDestServer.Text
                co.UserName = txtDestUserName.Text
                co.Password = txtDestPassword.Text
                co.OtherParams = txtDestOtherParams.Text
                co.Catalog = txtDestCatalog.Text
                co.DefaultDateFormat = cboDestDateFormat.EditValue

        End Select

        Return co

    End Function
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Each type change lays out both sides again, resets this side's quote characters in
    ''' m_Options, and selects this type's default mapping, replacing any mapping picked earlier.
    ''' </summary>
    Private Sub cboSourceDatabaseType_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSourceDatabaseType.EditValueChanged
        HideShowForDbType()
        SetDefaultOptionsForDbType(Locations.Source)
        TryMapDatabaseMapping(Locations.Source)
    End Sub
    Private Sub cboDestDatabaseType_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDestDatabaseType.EditValueChanged
        HideShowForDbType()
        SetDefaultOptionsForDbType(Locations.Destination)
        TryMapDatabaseMapping(Locations.Destination)
    End Sub

    ''' <summary>
    ''' Builds the Destination connection from the form as it stands and only tests it; nothing is
    ''' stored.
    ''' </summary>
    Private Sub btnTestDestConnection_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnTestDestConnection.LinkClicked
        Dim co As ConnectionObject
        co = BuildConnectionObject(Locations.Destination)
        TestConnection(co)
    End Sub
    Private Sub btnTestSourceConnection_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnTestSourceConnection.LinkClicked
        Dim co As ConnectionObject
        co = BuildConnectionObject(Locations.Source)
        TestConnection(co)
    End Sub

    ''' <summary>
    ''' Opens a file picker filtered for the Source type and writes the chosen path into the Server
    ''' box, which file-based types use as their file path. Cancelling leaves the box unchanged.
    ''' </summary>
    Private Sub btnSourceGetFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceGetFile.Click
        Dim ct As ConnectionTypes
        Dim dlog As New OpenFileDialog
        Dim result As String = ""
        Dim Filter As String = ""

        Try
            ct = dbHelper.GetConnectionTypeFromDescriptiveName(cboSourceDatabaseType.EditValue)

            If (ct = ConnectionTypes.Excel) Then
                Filter = "Excel 2007 Workbook|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|All files (*.*)|*.*"
            ElseIf (ct = ConnectionTypes.Access) Then
                Filter = "Access 2007 Database|*.accdb|Access 97-2003 Database (*.mdb)|*.mdb|All files (*.*)|*.*"
            ElseIf (ct = ConnectionTypes.SqlLite) Then
                Filter = "SQLite Database File (*.db)|*.db|All files (*.*)|*.*"
            Else
                Filter = "All files (*.*)|*.*"
            End If

            dlog.AutoUpgradeEnabled = True
            dlog.Multiselect = False
            dlog.Filter = Filter
            ' FilterIndex is 1-based, so the first filter is preselected, for example the xlsx
            ' entry for Excel.
            dlog.FilterIndex = 1
            dlog.RestoreDirectory = True
            ' Only an existing file can be chosen.
            dlog.CheckFileExists = True

            If (dlog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                result = dlog.FileName
                txtSourceServer.Text = result
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(BrasaZa.Globals.ProcessException(ex, "Select File"))
        End Try

    End Sub
    ''' <summary>
    ''' Destination counterpart of btnSourceGetFile_Click. Because CheckFileExists is set below, the
    ''' target file must already exist before it can be picked here.
    ''' </summary>
    Private Sub btnDestGetFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDestGetFile.Click
        Dim ct As ConnectionTypes
        Dim dlog As New OpenFileDialog
        Dim result As String = ""
        Dim Filter As String = ""

        Try
            ct = dbHelper.GetConnectionTypeFromDescriptiveName(cboDestDatabaseType.EditValue)

            If (ct = ConnectionTypes.Excel) Then
                Filter = "Excel 2007 Workbook|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|All files (*.*)|*.*"
            ElseIf (ct = ConnectionTypes.Access) Then
                Filter = "Access 2007 Database|*.accdb|Access 97-2003 Database (*.mdb)|*.mdb|All files (*.*)|*.*"
            ElseIf (ct = ConnectionTypes.SqlLite) Then
                Filter = "SQLite Database File (*.db)|*.db|All files (*.*)|*.*"
            Else
                Filter = "All files (*.*)|*.*"
            End If

            dlog.AutoUpgradeEnabled = True
            dlog.Multiselect = False
            dlog.Filter = Filter
            dlog.FilterIndex = 1
            dlog.RestoreDirectory = True
            dlog.CheckFileExists = True

            If (dlog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                result = dlog.FileName
                txtDestServer.Text = result
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(BrasaZa.Globals.ProcessException(ex, "Select File"))
        End Try

    End Sub
    ''' <summary>
    ''' Shows the string BuildConnectString makes from the current Destination fields, without
    ''' opening a connection.
    ''' </summary>
    Private Sub btnViewDestConnectString_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnViewDestConnectString.LinkClicked
        Dim co As ConnectionObject
        co = BuildConnectionObject(Locations.Destination)
        NorteVo.Globals.bsMessageBox(co.BuildConnectString, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Connect String")
    End Sub
    Private Sub btnViewSourceConnectString_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnViewSourceConnectString.LinkClicked
        Dim co As ConnectionObject
        co = BuildConnectionObject(Locations.Source)
        NorteVo.Globals.bsMessageBox(co.BuildConnectString, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Connect String")
    End Sub

    ''' <summary>
    ''' Opens the catalog picker with the current Source settings. The picked catalog is copied into
    ''' the box only when the dialog's Status is True.
    ''' </summary>
    Private Sub btnGetSourceCatalogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSourceCatalogs.Click
        Dim co As ConnectionObject
        Dim csl As BrasaZa.CatalogSelectionList

        Try

            co = BuildConnectionObject(Locations.Source)

            csl = New BrasaZa.CatalogSelectionList(co)
            csl.ShowDialog()

            If csl.Status Then
                txtSourceCatalog.Text = csl.SelectedCatalog
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            csl = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Destination counterpart of btnGetSourceCatalogs_Click, built from the Destination fields and
    ''' writing to the Destination catalog box.
    ''' </summary>
    Private Sub btnGetDestCatalogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetDestCatalogs.Click
        Dim co As ConnectionObject
        Dim csl As BrasaZa.CatalogSelectionList

        Try
            co = BuildConnectionObject(Locations.Destination)
            csl = New BrasaZa.CatalogSelectionList(co)
            csl.ShowDialog()

            If csl.Status Then
                txtDestCatalog.Text = csl.SelectedCatalog
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            csl = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' For Excel only, sets Other Params to the extended properties that match the chosen provider:
    ''' Excel 8.0 for the Jet 4.0 string and Excel 12.0 for the Office 12.0 string. Any other
    ''' provider leaves the text alone. It fires both for user choices and for code that sets the
    ''' driver, such as HideShowForDbType and the favorites handlers.
    ''' </summary>
    Private Sub cboSourceDrivers_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSourceDrivers.EditValueChanged
        Dim connectionType As ConnectionTypes
        Try
            connectionType = dbHelper.GetConnectionTypeFromDescriptiveName(cboSourceDatabaseType.EditValue)
            If connectionType = ConnectionTypes.Excel Then
                If cboSourceDrivers.EditValue = "Microsoft Jet 4.0 OLE DB Provider" Then
                    txtSourceOtherParams.Text = "Extended Properties=""Excel 8.0;HDR=YES"""
                End If
                If cboSourceDrivers.EditValue = "Microsoft Office 12.0 Access Database Engine OLE DB Provider" Then
                    txtSourceOtherParams.Text = "Extended Properties=""Excel 12.0;HDR=YES"""
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same rule as the Source handler, applied to the Destination driver combo and Other Params.
    ''' </summary>
    Private Sub cboDestDrivers_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDestDrivers.EditValueChanged
        Dim connectionType As ConnectionTypes
        Try
            connectionType = dbHelper.GetConnectionTypeFromDescriptiveName(cboDestDatabaseType.EditValue)
            If connectionType = ConnectionTypes.Excel Then
                If cboDestDrivers.EditValue = "Microsoft Jet 4.0 OLE DB Provider" Then
                    txtDestOtherParams.Text = "Extended Properties=""Excel 8.0;HDR=YES"""
                End If
                If cboDestDrivers.EditValue = "Microsoft Office 12.0 Access Database Engine OLE DB Provider" Then
                    txtDestOtherParams.Text = "Extended Properties=""Excel 12.0;HDR=YES"""
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Leaving the source page reloads the table list from the current Source settings. Leaving the
    ''' table page with nothing checked shows a warning and sets Handled so the wizard stays on that
    ''' page.
    ''' </summary>
    Private Sub Wizard_NextClick(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardCommandButtonClickEventArgs) Handles Wizard.NextClick
        If e.Page Is wpSource Then
            FillSourceTablesList()
        End If
        If e.Page Is wpSelectTables Then
            If lstTables.CheckedItems.Count = 0 Then
                NorteVo.Globals.bsMessageBox("No tables have been selected." & nl & "Please select one or more tables to copy...", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Warning")
                e.Handled = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel and Finish both just close the form.
    ''' </summary>
    Private Sub Wizard_CancelClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Wizard.CancelClick
        Me.Close()
    End Sub

    Private Sub Wizard_FinishClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Wizard.FinishClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks, in order, the source mapping, destination mapping, source driver and destination
    ''' driver, and returns False after a message at the first gap. Driver checks apply only to
    ''' Access, Odbc, Oledb and Excel, and the message calls the missing item DSN for Odbc. The
    ''' values are read from the combos; the ConnectionObjects supply only their types.
    ''' </summary>
    Public Function PreValidate(ByVal SourceConn As ConnectionObject, ByVal DestConn As ConnectionObject) As Boolean
        Dim result As Boolean = True
        Dim driverName As String = ""

        '-- Validate source mapping has been selected
        If (cboSourceMappingType.EditValue = "") Then
            NorteVo.Globals.bsMessageBox("Please select a Mapping Type on the source connection")
            result = False
            Return result
        End If

        '-- Validate destination mapping has been selected
        If (cboDestMappingType.EditValue = "") Then
            NorteVo.Globals.bsMessageBox("Please select a Mapping Type on the destination connection")
            result = False
            Return result
        End If

        '-- validate source driver if applicable
        Select Case SourceConn.ConnectionType
            Case ConnectionTypes.Access, _
                        ConnectionTypes.Odbc, _
                        ConnectionTypes.Oledb, _
                        ConnectionTypes.Excel
                If (cboSourceDrivers.EditValue = "") Then
                    If (SourceConn.ConnectionType = ConnectionTypes.Odbc) Then
                        driverName = "DSN"
                    Else
                        driverName = "Driver"
                    End If
                    NorteVo.Globals.bsMessageBox("Please select a " & driverName & " on the source connection")
                    result = False
                    Return result
                End If
        End Select

        '-- Validate destination driver if applicable
        Select Case DestConn.ConnectionType
            Case ConnectionTypes.Access, _
                        ConnectionTypes.Odbc, _
                        ConnectionTypes.Oledb, _
                        ConnectionTypes.Excel
                If (cboDestDrivers.EditValue = "") Then
                    If (DestConn.ConnectionType = ConnectionTypes.Odbc) Then
                        driverName = "DSN"
                    Else
                        driverName = "Driver"
                    End If
                    NorteVo.Globals.bsMessageBox("Please select a " & driverName & " on the destination connection")
                    result = False
                    Return result
                End If
        End Select

        Return result

    End Function

    ''' <summary>
    ''' Builds both connections, validates them, collects the checked table names and starts an
    ''' asynchronous CopyTables run whose StatusTable is bound to the grid.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim SourceConn, DestConn As ConnectionObject
        Dim tbls As ArrayList
        Dim li As DevExpress.XtraEditors.Controls.CheckedListBoxItem

        Try
            SourceConn = BuildConnectionObject(Locations.Source)
            DestConn = BuildConnectionObject(Locations.Destination)

            If (Not (PreValidate(SourceConn, DestConn))) Then
                Exit Sub
            End If

            tbls = New ArrayList()
            ' Each checked item's Value text is used as a table name, for example [Data] for an
            ' Excel sheet as listed by FillSourceTablesList.
            For Each li In lstTables.CheckedItems
                If Not (li Is Nothing) Then
                    If Not (li.Value Is Nothing) Then
                        tbls.Add(li.Value.ToString())
                    End If
                End If
            Next

            ' Excel and Access destinations get one row per transaction. This writes into
            ' m_Options, so the value stays for later runs and shows up in the options dialog.
            If (DestConn.ConnectionType = ConnectionTypes.Excel) Or (DestConn.ConnectionType = ConnectionTypes.Access) Then
                m_Options.RowsPerTransaction = 1
            End If

            ' An Excel source or destination limits the run to a single parallel process.
            If (SourceConn.ConnectionType = ConnectionTypes.Excel) Or (DestConn.ConnectionType = ConnectionTypes.Excel) Then
                m_Options.MaxNumberOfParallelProcesses = 1
            End If

            m_CopyTables = New BrasaZa.CopyTables(SourceConn, DestConn, cboSourceMappingType.EditValue, cboDestMappingType.EditValue, tbls, m_Options)
            ' A handler is attached to each new CopyTables, and CompletedEvent resets the timer,
            ' the message and the buttons when that run ends.
            AddHandler m_CopyTables.CompletedEvent, AddressOf Me.CompletedEvent
            grd.DataSource = m_CopyTables.StatusTable

            ' Hides column 0 and captions columns 1 and 2 by position, which depends on the column
            ' order of StatusTable.
            GridView1.Columns.Item(0).Visible = False

            GridView1.Columns.Item(1).Caption = "Table"
            GridView1.Columns.Item(2).Caption = "Status"

            ' Buttons are switched before the timer and the run start, so Start cannot be clicked
            ' again during the run.
            ConfigIsRunning(True)

            Timer1.Enabled = True
            ' Cleared before the run so that a Stop from the previous run cannot mark this one as
            ' stopped.
            m_StopClicked = False
            m_CopyTables.ExecuteAsych()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Records the request so that CompletedEvent reports Stopped, then asks the running copy to
    ''' stop.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            m_StopClicked = True
            m_CopyTables.StopProcessing()
        Catch ex As Exception
            ConfigIsRunning(False)
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            ' Stop is disabled here. Start is enabled again by CompletedEvent once the copy has
            ' wound down, or at once above if StopProcessing throws.
            btnStop.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Shows the last run's log in a dialog 60% as wide and 70% as tall as the primary screen. It
    ''' is centred across and placed a quarter of the spare height from the top: on a 1920x1080
    ''' screen it is 1152x756 at left 384 and top 81.
    ''' </summary>
    Private Sub btnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLog.Click
        Dim width As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim height As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim tv As BrasaZa.TextViewer

        If Not (m_CopyTables Is Nothing) Then
            tv = New BrasaZa.TextViewer
            tv.SetText(m_CopyTables.LastRunLog)
            tv.Width = width * 0.6
            tv.Height = height * 0.7
            tv.Left = (width - tv.Width) / 2
            tv.Top = (height - tv.Height) / 4
            tv.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Handles the end of a run: it stops the timer, refreshes the grid once more, shows Stopped or
    ''' Completed based on m_StopClicked, and always restores the buttons in Finally.
    ''' </summary>
    Public Sub CompletedEvent(ByVal sender As Object)
        Try
            Timer1.Enabled = False
            RefreshStatusGridData()
            If (m_StopClicked) Then
                m_StopClicked = False
                NorteVo.Globals.bsMessageBox("Process has been Stopped at the users request!" & nl & nl & "Please review the status window for completion information.", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Stopped")
            Else
                NorteVo.Globals.bsMessageBox("Process has completed!" & nl & nl & "Please review the status window for completion information.", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Completed")
            End If
        Catch ex As Exception
        Finally
            ConfigIsRunning(False)
        End Try

    End Sub

    ''' <summary>
    ''' Disables Start and Options, enables Stop and hides View Log during a run, and reverses all
    ''' of this afterwards. DoEvents lets the buttons repaint at once.
    ''' </summary>
    Public Sub ConfigIsRunning(ByVal IsRunning As Boolean)
        Try
            If (IsRunning) Then
                btnStart.Enabled = False
                btnStop.Enabled = True
                btnViewLog.Visible = False
                btnOptions.Enabled = False
            Else
                btnStart.Enabled = True
                btnStop.Enabled = False
                btnViewLog.Visible = True
                btnOptions.Enabled = True
            End If
        Catch ex As Exception
        Finally
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Polls the status grid during a run; Start enables the timer and CompletedEvent disables it,
    ''' and any exception is ignored so one failed refresh does not stop later ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            RefreshStatusGridData()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing before the first run or while StatusTable is Nothing. Otherwise it redraws the
    ''' grid from the bound table and pumps pending messages.
    ''' </summary>
    Public Sub RefreshStatusGridData()
        If (Not (m_CopyTables Is Nothing)) Then
            If (Not (m_CopyTables.StatusTable Is Nothing)) Then
                grd.RefreshDataSource()
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the favorites dialog with the current Source settings. If a connection was picked, all
    ''' its fields are copied into the Source controls with m_IsLoading set, and Finally clears the
    ''' flag even if a step fails.
    ''' </summary>
    Private Sub btnSourceFavorites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceFavorites.Click
        Dim co As ConnectionObject
        Dim fd As BrasaZa.FavoriteConnectionsDialog
        Dim dbt As String = ""

        Try
            co = BuildConnectionObject(Locations.Source)
            fd = New BrasaZa.FavoriteConnectionsDialog()
            fd.CurrentConnection = co
            fd.ShowDialog()

            If Not (fd.SelectedConnection Is Nothing) Then
                m_IsLoading = True
                cboSourceDrivers.EditValue = fd.SelectedConnection.Driver
                txtSourceServer.Text = fd.SelectedConnection.Server
                txtSourceUserName.Text = fd.SelectedConnection.UserName
                txtSourcePassword.Text = fd.SelectedConnection.Password
                txtSourceOtherParams.Text = fd.SelectedConnection.OtherParams
                txtSourceCatalog.Text = fd.SelectedConnection.Catalog
                cboSourceDateFormat.EditValue = fd.SelectedConnection.DefaultDateFormat
                dbt = dbHelper.GetDescriptiveTypeNameFromConnectionType(fd.SelectedConnection.ConnectionType)
                ' Setting the type raises cboSourceDatabaseType_EditValueChanged, which also picks
                ' that type's default mapping, so the favorite's own mapping is written on the
                ' next line to take its place.
                cboSourceDatabaseType.EditValue = dbt
                cboSourceMappingType.EditValue = fd.SelectedConnection.DatabaseMatrixMapping
                ' The type change above may have reset the driver combo and Other Params to their
                ' defaults, so the favorite's values are assigned again after this call.
                HideShowForDbType()
                cboSourceDrivers.EditValue = fd.SelectedConnection.Driver
                txtSourceOtherParams.Text = fd.SelectedConnection.OtherParams
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            m_IsLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' Destination counterpart of btnSourceFavorites_Click, filling the Destination controls.
    ''' </summary>
    Private Sub btnDestFavorites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDestFavorites.Click
        Dim co As ConnectionObject
        Dim fd As BrasaZa.FavoriteConnectionsDialog
        Dim dbt As String = ""

        Try
            co = BuildConnectionObject(Locations.Destination)
            fd = New BrasaZa.FavoriteConnectionsDialog()
            fd.CurrentConnection = co
            fd.ShowDialog()

            If Not (fd.SelectedConnection Is Nothing) Then
                m_IsLoading = True
                cboDestDrivers.EditValue = fd.SelectedConnection.Driver
                txtDestServer.Text = fd.SelectedConnection.Server
                txtDestUserName.Text = fd.SelectedConnection.UserName
                txtDestPassword.Text = fd.SelectedConnection.Password
                txtDestOtherParams.Text = fd.SelectedConnection.OtherParams
                txtDestCatalog.Text = fd.SelectedConnection.Catalog
                cboDestDateFormat.EditValue = fd.SelectedConnection.DefaultDateFormat
                dbt = dbHelper.GetDescriptiveTypeNameFromConnectionType(fd.SelectedConnection.ConnectionType)
                cboDestDatabaseType.EditValue = dbt
                cboDestMappingType.EditValue = fd.SelectedConnection.DatabaseMatrixMapping
                ' Same order as the Source handler: type, then mapping, then layout, then driver
                ' and Other Params written again.
                HideShowForDbType()
                cboDestDrivers.EditValue = fd.SelectedConnection.Driver
                txtDestOtherParams.Text = fd.SelectedConnection.OtherParams
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            m_IsLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' After the mappings dialog closes, both mapping combos are reloaded from the file and keep
    ''' their current selections.
    ''' </summary>
    Private Sub btnMappings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMappings.Click
        Dim mapDlg As BrasaZa.CopyTablesMappings
        mapDlg = New BrasaZa.CopyTablesMappings()
        mapDlg.ShowDialog()
        Me.InitDatabaseMappingLists()
    End Sub

    ''' <summary>
    ''' The dialog starts from m_Options, and its Options replace m_Options only when Status is
    ''' True, so cancelling keeps the old settings.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Dim optionsDlg As BrasaZa.CopyTableOptionsUI
        optionsDlg = New BrasaZa.CopyTableOptionsUI(m_Options)
        optionsDlg.ShowDialog()
        If optionsDlg.Status Then
            m_Options = optionsDlg.Options
        End If
    End Sub

    ''' <summary>
    ''' Writes this side's quote characters into m_Options: square brackets for MsSql, Access and
    ''' Excel, backticks for MySQL, and empty strings for every other type. Each type change on that
    ''' side overwrites quote characters set earlier in the options dialog.
    ''' </summary>
    Private Sub SetDefaultOptionsForDbType(ByVal Loc As Locations)
        Try
            Dim co As ConnectionObject

            co = Me.BuildConnectionObject(Loc)

            If Not (co Is Nothing) Then

                ' Recreated with defaults if it is Nothing, before the quote characters are
                ' written.
                If (m_Options Is Nothing) Then
                    m_Options = New BrasaZa.CopyTablesOptions
                End If

                Select Case Loc

                    Case Locations.Source

                        If (co.ConnectionType = ConnectionTypes.MsSql) Or _
                            (co.ConnectionType = ConnectionTypes.Access) Or _
                            (co.ConnectionType = ConnectionTypes.Excel) Then
                            m_Options.SourceBeginQuotedIdentifier = "["
                            m_Options.SourceEndQuotedIdentifier = "]"

                        ElseIf (co.ConnectionType = ConnectionTypes.MySQL) Then
                            m_Options.SourceBeginQuotedIdentifier = "`"
                            m_Options.SourceEndQuotedIdentifier = "`"
                        Else
                            m_Options.SourceBeginQuotedIdentifier = ""
                            m_Options.SourceEndQuotedIdentifier = ""
                        End If

                    Case Locations.Destination

                        If (co.ConnectionType = ConnectionTypes.MsSql) Or _
                            (co.ConnectionType = ConnectionTypes.Access) Or _
                            (co.ConnectionType = ConnectionTypes.Excel) Then
                            m_Options.DestBeginQuotedIdentifier = "["
                            m_Options.DestEndQuotedIdentifier = "]"
                        ElseIf (co.ConnectionType = ConnectionTypes.MySQL) Then
                            m_Options.DestBeginQuotedIdentifier = "`"
                            m_Options.DestEndQuotedIdentifier = "`"
                        Else
                            m_Options.DestBeginQuotedIdentifier = ""
                            m_Options.DestEndQuotedIdentifier = ""
                        End If

                End Select

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Styles Status cells by the words they contain, ignoring case: FINISHED is bold steel blue,
    ''' ERROR is bold white on red, and STOPPED is bold black on white. The checks run in that order
    ''' and each match overwrites the last, so a status containing both FINISHED and ERROR is drawn
    ''' as an error.
    ''' </summary>
    Private Sub GridView1_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell
        If (e.Column.FieldName.ToUpper() = "STATUS") Then
            If Not (e.CellValue Is Nothing) Then
                ' InStr returns a 1-based position, or 0 when the word is absent, so any value
                ' above 0 means the word is present.
                If (InStr(CType(e.CellValue, String).ToUpper, "FINISHED") > 0) Then
                    e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font, Drawing.FontStyle.Bold)
                    e.Appearance.ForeColor = Drawing.Color.SteelBlue
                    e.Appearance.BackColor = Drawing.Color.White
                    e.Appearance.BackColor2 = Drawing.Color.White
                    e.Appearance.GradientMode = Drawing.Drawing2D.LinearGradientMode.Vertical
                End If

                If (InStr(CType(e.CellValue, String).ToUpper, "ERROR") > 0) Then
                    e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font, Drawing.FontStyle.Bold)
                    e.Appearance.ForeColor = Drawing.Color.White
                    e.Appearance.BackColor = Drawing.Color.Red
                    e.Appearance.BackColor2 = Drawing.Color.Red
                    e.Appearance.GradientMode = Drawing.Drawing2D.LinearGradientMode.Vertical
                End If

                If (InStr(CType(e.CellValue, String).ToUpper, "STOPPED") > 0) Then
                    e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font, Drawing.FontStyle.Bold)
                    e.Appearance.ForeColor = Drawing.Color.Black
                    e.Appearance.BackColor = Drawing.Color.White
                    e.Appearance.BackColor2 = Drawing.Color.White
                    e.Appearance.GradientMode = Drawing.Drawing2D.LinearGradientMode.Vertical
                End If
            End If
        End If
    End Sub

#End Region

End Class
