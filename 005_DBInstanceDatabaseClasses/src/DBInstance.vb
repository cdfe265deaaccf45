' Wraps one ADO.NET provider connection, picked by a ConnectionTypes value, and reads schema
' through it: tables and views, column types, procedures, their parameters and source text, and
' foreign-key pairs. Connect must run first. It opens the shared m_Connection, caches the metadata
' collection list in m_AvailableMetaData and fills the database list. The schema methods then read
' that cache to size restriction arrays before calling GetSchema. GetTableSchema takes column
' shapes from a schema-only SELECT and refines them through UpdateTableSchemaTypes. The RunQuery
' family opens its own connections or uses the caller's, and reports failures through Errors.
#Region " Namespaces "

Imports System.Data.Common

#End Region

Public Class DBInstance

#Region " Member Vars "

    Private m_Key As String = "PB75701001001"
    ''' <summary>
    ''' Seconds allowed for each command this class creates on m_Connection or with m_Factory: the
    ''' schema-only SELECTs, the foreign-key query, procedure creation and the procedure code
    ''' lookups. The RunQuery and RunNonQuery methods ignore it and use the caller's iTimeout
    ''' instead.
    ''' </summary>
    Private m_InternalCommandTimeout As Integer = 180

    ''' <summary>
    ''' Selects the provider name in GetFactoryIdentifier, the restriction slot layout in the schema
    ''' methods, and which branch parses each metadata row. Within this class only the constructors
    ''' write it.
    ''' </summary>
    Private m_ConnectionType As ConnectionTypes
    ''' <summary>
    ''' Raw connect string handed to the provider in Connect; the builder below parses the same text
    ''' for DeriveDataSourceFromConnectString.
    ''' </summary>
    Private m_ConnectString As String
    ''' <summary>
    ''' Set by Connect. CreateProcedure and the procedure code methods build their commands from it,
    ''' so they need Connect to have run first.
    ''' </summary>
    Private m_Factory As DbProviderFactory
    ''' <summary>
    ''' The shared open connection used by the schema, procedure and foreign-key methods. Connect
    ''' opens it and Close clears it; the RunQuery family does not touch it.
    ''' </summary>
    Private m_Connection As DbConnection

    ''' <summary>
    ''' Filled by Connect with the non-null first-column values of the Catalogs or Databases
    ''' collection. When neither collection exists, it holds a single entry taken from the connect
    ''' string.
    ''' </summary>
    Private m_Databases As ArrayList

    ''' <summary>
    ''' Parses the connect string into key/value pairs so DeriveDataSourceFromConnectString can look
    ''' keys up without regard to case. The parameterless constructor leaves it empty.
    ''' </summary>
    Private m_ConnectStringBuilder As DbConnectionStringBuilder
    ''' <summary>
    ''' The MetaDataCollections table from the parameterless GetSchema call in Connect. Its
    ''' CollectionName and NumberOfRestrictions columns tell the schema methods how many restriction
    ''' slots a collection takes. While it is Nothing, those methods return Nothing or exit early.
    ''' </summary>
    Private m_AvailableMetaData As DataTable
    ''' <summary>
    ''' Holds "Catalogs", "Databases" or the sentinel "NA", as chosen by GetDatabaseCollectionName;
    ''' within this class only Connect reads it.
    ''' </summary>
    Private m_DatabaseCollectionName As String

    ''' <summary>
    ''' Copied onto each TableObject that _GetTables builds, as its OriginalConnection. It is
    ''' separate from m_ConnectString, and neither constructor derives one from the other.
    ''' </summary>
    Private m_ConnectionObj As ConnectionObject

    ''' <summary>
    ''' Publicly readable result of a probe in Connect. It holds the provider's restrictions
    ''' collection, or its Tables collection when that call fails, or Nothing when both fail.
    ''' </summary>
    Public m_Play As DataTable

    Private m_Catalogs As ArrayList

#End Region

#Region " Interface "

#Region " Constructors "

    ''' <summary>
    ''' Defaults to Odbc with an empty connect string and an empty builder, so
    ''' DeriveDataSourceFromConnectString has no DSN key to read.
    ''' </summary>
    Public Sub New()

        m_ConnectString = ""
        m_ConnectionType = ConnectionTypes.Odbc
        m_ConnectStringBuilder = New DbConnectionStringBuilder
        m_ConnectionObj = New ConnectionObject

    End Sub

    ''' <summary>
    ''' Setting the builder's ConnectionString parses the text immediately, so a malformed connect
    ''' string throws from this constructor rather than later in Connect.
    ''' </summary>
    Public Sub New(ByVal ConnectString As String, ByVal ctConnectionType As ConnectionTypes)

        m_ConnectString = ConnectString
        m_ConnectionType = ctConnectionType
        m_ConnectStringBuilder = New DbConnectionStringBuilder
        m_ConnectStringBuilder.ConnectionString = ConnectString
        m_ConnectionObj = New ConnectionObject

    End Sub

#End Region

#Region " Connection Object "

    ''' <summary>
    ''' Exposes the ConnectionObject descriptor, not the live DbConnection. Replacing it changes
    ''' only the OriginalConnection of TableObjects that _GetTables creates afterwards.
    ''' </summary>
    Public Property Connection() As ConnectionObject
        Get
            Return m_ConnectionObj
        End Get
        Set(ByVal Value As ConnectionObject)
            m_ConnectionObj = Value
        End Set
    End Property

#End Region

#Region " Connect "

    ''' <summary>
    ''' Opens the shared connection and primes the caches that the other methods depend on. The
    ''' steps run in a fixed order: resolve the factory, open, read the metadata collection list,
    ''' choose the database collection from that list, probe m_Play, then fill m_Databases. The open
    ''' connection is returned and also kept in m_Connection. Any failure is rethrown to the caller,
    ''' with whatever fields were set before it left as they are.
    ''' </summary>
    Public Function Connect() As DbConnection

        Dim FactoryIdentifier As String = ""

        Dim dbRow As DataRow
        Dim Temp As String
        Dim dbTable As DataTable
        Temp = ""

        dbTable = New DataTable

        Try

            ' GetFactoryIdentifier returns "" for a type it does not map. GetFactory throws for a
            ' name not registered with DbProviderFactories, so an unknown or uninstalled provider
            ' fails here.
            FactoryIdentifier = GetFactoryIdentifier()
            m_Factory = DbProviderFactories.GetFactory(FactoryIdentifier)
            m_Connection = m_Factory.CreateConnection
            m_Connection.ConnectionString = m_ConnectString
            m_Connection.Open()

            ' Called with no collection name, GetSchema returns the MetaDataCollections table. It
            ' must be cached before GetDatabaseCollectionName runs, because that function scans
            ' it.
            m_AvailableMetaData = m_Connection.GetSchema
            m_DatabaseCollectionName = GetDatabaseCollectionName()
            ' The nested tries make this probe best-effort. A provider without a restrictions
            ' collection falls back to Tables; if that also throws, m_Play is Nothing and Connect
            ' continues.
            Try
                m_Play = m_Connection.GetSchema("restrictions")
            Catch ex As Exception
                Try
                    m_Play = m_Connection.GetSchema("Tables")
                Catch ex2 As Exception
                    m_Play = Nothing
                End Try
            End Try



            ' Example: when the metadata lists Catalogs, GetSchema("Catalogs") is read and each
            ' row's first column, if not DBNull, becomes one entry of m_Databases. With "NA" the
            ' list holds one value instead; for MsSql, "Data Source=srv1;Initial Catalog=x" gives
            ' "srv1".
            If m_DatabaseCollectionName <> "NA" Then
                dbTable = m_Connection.GetSchema(m_DatabaseCollectionName)
                m_Databases = Nothing
                m_Databases = New ArrayList
                For Each dbRow In dbTable.Rows
                    If Not IsDBNull(dbRow(0)) Then
                        m_Databases.Add(dbRow(0))
                    End If
                Next
            Else
                dbTable = Nothing
                m_Databases = Nothing
                m_Databases = New ArrayList
                ' If the expected key is absent from the connect string, the builder's indexer
                ' throws here and the exception leaves Connect through the outer catch.
                m_Databases.Add(DeriveDataSourceFromConnectString())
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return m_Connection

    End Function

    ''' <summary>
    ''' Returns Nothing instead of throwing when there is no connection or it is not Open. The
    ''' caller owns the returned transaction and must attach it to its commands, then commit or roll
    ''' it back.
    ''' </summary>
    Public Function BeginTransaction() As DbTransaction

        Dim DbTran As DbTransaction = Nothing

        If m_Connection IsNot Nothing Then
            If m_Connection.State = ConnectionState.Open Then
                DbTran = m_Connection.BeginTransaction
            End If
        End If

        Return DbTran

    End Function

#End Region

#Region " Close "

    ''' <summary>
    ''' Clears m_Connection but keeps m_AvailableMetaData and m_Databases, so the schema methods
    ''' need Connect again before they can query. GetSchema, GetQuerySchema and GetPKFKRelationships
    ''' skip their queries while the connection is Nothing.
    ''' </summary>
    Public Sub Close()

        If m_Connection IsNot Nothing Then
            m_Connection.Close()
        End If

        m_Connection = Nothing

    End Sub

#End Region

#Region " Get Schema "

    ''' <summary>
    ''' Passes SchemaName straight to the provider with no restrictions. Returns Nothing when not
    ''' connected; an unknown collection name makes the provider throw, and that exception is
    ''' rethrown.
    ''' </summary>
    Public Function GetSchema(ByVal SchemaName As String) As DataTable

        Dim SchemaTable As DataTable

        If m_Connection IsNot Nothing Then
            Try
                SchemaTable = m_Connection.GetSchema(SchemaName)
            Catch ex As Exception
                Throw ex
            End Try
        Else
            Return Nothing
        End If

        Return SchemaTable

    End Function

#End Region

#Region " Get Tables "

    ''' <summary>
    ''' Schema is the value placed in the first restriction slot, or "*" for no filter. For MsSql,
    ''' Oledb, DB2 and Teradata only the Tables collection is read. For the other listed types,
    ''' Views is read too and appended. Any other connection type returns Nothing.
    ''' </summary>
    Public Function GetTables(ByVal Schema As String) As TableCollection

        Dim ReturnTables As TableCollection = Nothing

        Select Case m_ConnectionType

            Case ConnectionTypes.MsSql, ConnectionTypes.Oledb, ConnectionTypes.DB2, ConnectionTypes.Teradata

                ReturnTables = _GetTables(Schema, "Tables")

            Case ConnectionTypes.Odbc, ConnectionTypes.SqlLite, ConnectionTypes.Oracle, ConnectionTypes.MySQL, ConnectionTypes.PostgreSQL

                Dim TempTables As TableCollection
                Dim TempViews As TableCollection

                TempTables = _GetTables(Schema, "Tables")
                TempViews = _GetTables(Schema, "Views")

                ' The views are appended onto the tables collection object itself, and that object
                ' is what is returned. When the metadata cache is missing, both calls return
                ' Nothing and the append is skipped.
                ReturnTables = TempTables

                If TempViews IsNot Nothing Then
                    ReturnTables.AppendCollection(TempViews)
                End If

        End Select

        Return ReturnTables

    End Function

    ''' <summary>
    ''' Reads one metadata collection (Tables or Views) and turns each row into a TableObject. The
    ''' restriction array length comes from the collection's NumberOfRestrictions entry in
    ''' m_AvailableMetaData, and slots left as Nothing do not filter. Example: a collection
    ''' reporting 4 restrictions gives slots 0 to 3. With the default CatalogIndex of 1, a Schema of
    ''' "dbo" is sent as {Nothing, "dbo", Nothing, Nothing}.
    ''' </summary>
    Private Function _GetTables(ByVal Schema As String, ByVal MetaDataName As String) As TableCollection

        Dim MetaDataRow As DataRow
        Dim MetaDataTable As DataTable
        Dim NumberOfRestrictions As Integer = 0
        Dim Restrictions() As String
        Dim CatalogIndex As Integer = 1
        Dim SchemaIndex As Integer = 2
        Dim DBCol As DataColumn

        Dim CatalogName As String = ""
        Dim SchemaName As String = ""
        Dim TableName As String = ""
        Dim CanonTableName As String = ""

        Dim tbl As TableObject
        Dim ObjectType As String = ""

        Dim RtrnTables As TableCollection
        Dim ViewText As String = ""

        If m_AvailableMetaData Is Nothing Then
            Return Nothing
        End If
        If m_AvailableMetaData.Rows Is Nothing Then
            Return Nothing
        End If

        ' Create new Tables collection object
        RtrnTables = New TableCollection

        ' Return all tables of a particular type from a particular database/catalog/schema
        If m_AvailableMetaData IsNot Nothing Then
            ' Stops at the first row whose CollectionName equals MetaDataName and whose count is
            ' not DBNull. If no row matches, NumberOfRestrictions stays 0.
            For Each MetaDataRow In m_AvailableMetaData.Rows
                If (Not IsDBNull(MetaDataRow("CollectionName"))) Then
                    If MetaDataRow("CollectionName") = MetaDataName Then
                        If Not (IsDBNull(MetaDataRow("NumberOfRestrictions"))) Then
                            NumberOfRestrictions = MetaDataRow("NumberOfRestrictions")
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        ' For Oracle and Teradata the Schema argument goes into slot 0 instead of slot 1.
        ' SchemaIndex is shifted alongside, but this method fills only the CatalogIndex slot.
        If m_ConnectionType = ConnectionTypes.Oracle Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        If m_ConnectionType = ConnectionTypes.Teradata Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        ' A count of 0 makes ReDim produce an empty array. A Schema other than "*" then fails with
        ' IndexOutOfRangeException when slot CatalogIndex is assigned.
        ReDim Restrictions(NumberOfRestrictions - 1)
        ' Only "*" after trimming means all objects. An empty Schema is still placed in the slot
        ' as a filter value.
        If Schema.Trim <> "*" Then
            Restrictions(CatalogIndex) = Schema
            MetaDataTable = m_Connection.GetSchema(MetaDataName, Restrictions)
        Else
            MetaDataTable = m_Connection.GetSchema(MetaDataName)
        End If

        If MetaDataTable IsNot Nothing Then

            ' Row fields are read by position, not by name, so what positions 0 to 2 mean depends
            ' on the provider's collection layout; the Select below handles that.
            For Each MetaDataRow In MetaDataTable.Rows

                ' Reset for each row so that a DBNull field does not keep the previous row's
                ' value; ObjectType and ViewText are not reset here.
                CatalogName = ""
                SchemaName = ""
                TableName = ""

                Select Case m_ConnectionType

                    ' Oracle rows put the owner at position 0 and the object name at position 1.
                    ' CatalogName stays "" because there is no catalog part.
                    Case ConnectionTypes.Oracle

                        If Not IsDBNull(MetaDataRow(0)) Then
                            SchemaName = MetaDataRow(0)
                        End If

                        If Not IsDBNull(MetaDataRow(1)) Then
                            TableName = MetaDataRow(1)
                        End If

                        If SchemaName.Trim = "" Then
                            SchemaName = "PUBLIC"
                        End If

                        ' Example: owner "HR" and name "EMPLOYEES" give "HR.EMPLOYEES"; a blank
                        ' owner gives "PUBLIC.EMPLOYEES".
                        CanonTableName = SchemaName.Trim & "." & TableName
                        ObjectType = "TABLE"

                        ' Only the Views collection marks the object as a view and reads its TEXT
                        ' column as the view definition.
                        If MetaDataName = "Views" Then
                            ObjectType = "VIEW"
                            If Not IsDBNull(MetaDataRow("TEXT")) Then
                                ViewText = CStr(MetaDataRow("TEXT"))
                            End If
                        End If

                    ' Other providers are read as catalog, schema and name at positions 0, 1 and
                    ' 2.
                    Case Else

                        If Not IsDBNull(MetaDataRow(0)) Then
                            CatalogName = MetaDataRow(0)
                        End If

                        If Not IsDBNull(MetaDataRow(1)) Then
                            SchemaName = MetaDataRow(1)
                        End If

                        If Not IsDBNull(MetaDataRow(2)) Then
                            TableName = MetaDataRow(2)
                        End If

                        ' The canonical name joins the non-blank parts with dots. ("", "",
                        ' "Orders") gives "Orders" and ("", "dbo", "Orders") gives "dbo.Orders".
                        ' ("Sales", "dbo", "Orders") gives "Sales.dbo.Orders". ("Sales", "",
                        ' "Orders") gives "Sales.Orders", because the IIf after the schema adds no
                        ' dot when the schema is blank. Names are not quoted.
                        If CatalogName.Trim = "" And SchemaName.Trim = "" Then
                            CanonTableName = TableName
                        Else
                            If CatalogName.Trim = "" Then
                                CanonTableName = SchemaName.Trim & "." & TableName
                            Else
                                CanonTableName = CatalogName.Trim + _
                                    IIf(CatalogName.Trim <> "", ".", "") + _
                                    SchemaName.Trim + _
                                    IIf(SchemaName.Trim <> "", ".", "") + _
                                    TableName
                            End If
                        End If

                        ' ObjectType is set to TABLE before the TABLE_TYPE lookup. A collection
                        ' without that column makes the indexer throw, and execution reaches the
                        ' catch still holding TABLE. The catch then marks the object as a view
                        ' when any column name of the result contains VIEW in any case; GoTo Can
                        ' ends the scan at the first such column.
                        Try
                            ObjectType = "TABLE"
                            If Not IsDBNull(MetaDataRow("TABLE_TYPE")) Then
                                ObjectType = MetaDataRow("TABLE_TYPE")
                            End If
                            ViewText = ""
                        Catch ex As Exception

                            If MetaDataTable IsNot Nothing Then
                                For Each DBCol In MetaDataTable.Columns
                                    If DBCol IsNot Nothing Then
                                        If InStr(DBCol.ColumnName.ToUpper, "VIEW") Then
                                            ObjectType = "VIEW"
                                            GoTo Can
                                        End If
                                    End If
                                Next
                            End If
Can:

                        End Try

                End Select

                'Add it to the collection
                tbl = New TableObject
                ' TableName and SimpleTableName both get the bare name, while CanonicalTableName
                ' carries the qualified form built above.
                tbl.CanonicalTableName = CanonTableName
                tbl.Catalog = CatalogName
                tbl.Schema = SchemaName
                tbl.TableName = TableName
                tbl.SimpleTableName = TableName

                tbl.OriginalConnection = m_ConnectionObj

                ' TABLE is tested before VIEW, so values such as "BASE TABLE" or "SYSTEM TABLE"
                ' map to Table and "VIEW" maps to View. Anything else, for example "SYNONYM", also
                ' falls back to Table.
                If ObjectType.ToUpper.Contains("TABLE") Then
                    tbl.ObjectType = TableObject.ObjectTypes.Table
                ElseIf ObjectType.ToUpper.Contains("VIEW") Then
                    tbl.ObjectType = TableObject.ObjectTypes.View
                Else
                    tbl.ObjectType = TableObject.ObjectTypes.Table
                End If

                tbl.TableDefinitionType = TableObject.TableDefinitionTypes.Database

                tbl.ViewText = ViewText

                RtrnTables.Add(tbl)

            Next

        End If
        Return RtrnTables

    End Function

#End Region

#Region " Get Query Schema "

    ''' <summary>
    ''' Describes the result columns of an arbitrary query without fetching rows. The query runs
    ''' with CommandBehavior.SchemaOnly, and each row of GetSchemaTable becomes a FileStructure.
    ''' Returns an empty collection when there is no connection. Provider errors are rethrown after
    ''' the Finally block disposes the command and closes the reader.
    ''' </summary>
    Public Function GetQuerySchema(ByVal sqlQuery As String) As FileStructureCollection

        Dim CanonicalTableName As String
        Dim DbCommand1 As DbCommand = Nothing
        Dim DbReader As Common.DbDataReader = Nothing
        Dim SchemaTable As DataTable
        Dim CurrentRow As DataRow
        Dim Item As FileStructure

        Dim CatalogName As String
        Dim SchemaName As String
        Dim TableObj As New TableObject
        Dim TableName As String

        Dim NumericPrecision As Integer = 0
        Dim NumericScale As Integer = 0

        CanonicalTableName = ""
        CatalogName = ""
        SchemaName = ""
        TableName = ""

        Dim DataTypeName As String = ""
        Dim DataType As String = ""

        Dim Fsc As New FileStructureCollection

        Try

            If m_Connection IsNot Nothing Then

                DbCommand1 = m_Connection.CreateCommand
                DbCommand1.CommandTimeout = m_InternalCommandTimeout

                If DbCommand1 IsNot Nothing Then

                    DbCommand1.CommandText = sqlQuery
                    DbReader = DbCommand1.ExecuteReader(CommandBehavior.SchemaOnly)

                    SchemaTable = DbReader.GetSchemaTable

                    If SchemaTable IsNot Nothing Then

                        For Each CurrentRow In SchemaTable.Rows
                            Item = New FileStructure

                            ' All four names get the plain column name. Unlike GetTableSchema,
                            ' ActualColumnName is not prefixed with a table name here.
                            If Not IsDBNull(CurrentRow("ColumnName")) Then
                                Item.ActualColumnName = CurrentRow("ColumnName")
                                Item.AliasColumnName = CurrentRow("ColumnName")
                                Item.SimpleColumnName = CurrentRow("ColumnName")
                                Item.DescriptiveColumnName = CurrentRow("ColumnName")
                            End If

                            ' A DBNull ordinal becomes 0, so several such columns would all reach
                            ' UpdateColumnTypeInfo with ordinal 0.
                            If Not IsDBNull(CurrentRow("ColumnOrdinal")) Then
                                Item.Ordinal = CurrentRow("ColumnOrdinal")
                            Else
                                Item.Ordinal = 0
                            End If

                            If Not IsDBNull(CurrentRow("IsKey")) Then
                                Item.IsKey = CurrentRow("IsKey")
                            Else
                                Item.IsKey = False
                            End If

                            ' First try: check for existence of DataTypeName.
                            Try
                                ' Indexing a column that the schema table lacks throws
                                ' ArgumentException, and that drives the fallback below.
                                ' DataTypeName, when present, is the provider's type name and is
                                ' upper-cased before mapping. The fallback reads DataType, a
                                ' System.Type whose ToString gives text such as "System.Int32";
                                ' that text is passed to MapToBasicVBType without upper-casing.
                                If Not IsDBNull(CurrentRow("DataTypeName")) Then


                                    DataTypeName = CurrentRow("DataTypeName")
                                    If DataTypeName Is Nothing Then DataTypeName = ""

                                    Item.Datatype = Item.MapToBasicVBType(DataTypeName.ToUpper)

                                End If
                            Catch ex As Exception
                                ' This catch code will execute if the schema query did not return a "DataTypeName" column.

                                ' Second try: check for existence of DataType.
                                Try
                                    If Not IsDBNull(CurrentRow("DataType")) Then

                                        DataTypeName = CStr(CurrentRow("DataType").ToString)
                                        If DataTypeName Is Nothing Then DataTypeName = ""
                                        Item.Datatype = Item.MapToBasicVBType(DataTypeName)

                                    End If
                                Catch ex2 As Exception
                                    ' This catch code should never execute because GetSchemaDatatable should only return either 
                                    ' "DataTypeName" or "DataType", but in case it happens...
                                End Try

                            End Try

                            ' Whatever MapToBasicVBType returned is checked case-insensitively:
                            ' SMALLDATETIME becomes "DateTime" and REAL becomes "DECIMAL". A
                            ' Datatype left Nothing, because neither type column held a value,
                            ' skips this step.
                            If Not Item.Datatype Is Nothing Then
                                If Item.Datatype.ToUpper = "SMALLDATETIME" Then Item.Datatype = "DateTime"
                                If Item.Datatype.ToUpper = "REAL" Then Item.Datatype = "DECIMAL"
                            End If

                            ' no default for data type. Need character max length for column size. 
                            ' For now, until we can derive character max length another way, just use 50 like the old default.
                            If Not IsDBNull(CurrentRow("ColumnSize")) Then
                                Item.ColumnSize = CurrentRow("ColumnSize")
                            Else
                                Item.ColumnSize = 50
                            End If

                            ' If the column is numeric, store the precision and scale.
                            NumericPrecision = 0
                            ' Precision and scale are reset for every column, so a DBNull value
                            ' yields 0 rather than the previous column's figures.
                            NumericScale = 0
                            If Not IsDBNull(CurrentRow("NumericPrecision")) Then
                                NumericPrecision = CurrentRow("NumericPrecision")
                            End If
                            If Not IsDBNull(CurrentRow("NumericScale")) Then
                                NumericScale = CurrentRow("NumericScale")
                            End If

                            'Add it to the collection
                            Fsc.Add(Item)
                            ' Precision and scale reach the collection only through this call. It
                            ' receives them after the item has been added, together with the
                            ' item's simple name, ordinal, column size and mapped type.
                            Fsc.UpdateColumnTypeInfo(Item.SimpleColumnName, Item.Ordinal, Item.ColumnSize, NumericPrecision, NumericScale, Item.Datatype)

                        Next

                    End If

                End If

            End If

            SchemaTable = Nothing

            ' Closing and clearing the reader here means the Finally block, which repeats the
            ' cleanup, closes only a reader that an exception left open.
            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If

            DbReader = Nothing

        Catch ex As Exception
            Throw ex
        Finally

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

        End Try

        Return Fsc

    End Function

    ''' <summary>
    ''' Describes a table's columns by running a SELECT * FROM the table with
    ''' CommandBehavior.SchemaOnly. It then refines types, lengths, precision and scale through
    ''' UpdateTableSchemaTypes. A name containing a space is split and rebuilt with bracket quoting;
    ''' other names are used verbatim.
    ''' </summary>
    Public Function GetTableSchema(ByVal CanonicalTableName As String) As FileStructureCollection

        Dim sRealColumnName As String
        Dim DBComm1 As DbCommand = Nothing
        Dim DbReader As Common.DbDataReader = Nothing
        Dim SchemaTable As DataTable
        Dim CurrentRow As DataRow
        Dim Item As FileStructure
        Dim Fields As New FileStructureCollection

        Dim CatalogName As String
        Dim SchemaName As String
        Dim TableObj As New TableObject
        Dim TableName As String

        CatalogName = ""
        SchemaName = ""
        TableName = ""

        sRealColumnName = ""


        Try

            If m_Connection IsNot Nothing Then

                DBComm1 = m_Connection.CreateCommand
                DBComm1.CommandTimeout = m_InternalCommandTimeout

                If DBComm1 IsNot Nothing Then

                    ' Example: "[Sales].[dbo].[Order Details]" has its brackets removed. If
                    ' ParseTableName splits it into Sales, dbo and Order Details, the query
                    ' targets "[Sales].[dbo].[Order Details]"; with only a schema part it becomes
                    ' "[dbo].[Order Details]". The stripped name, not the bracketed one, is what
                    ' later prefixes ActualColumnName and goes to UpdateTableSchemaTypes.
                    If CanonicalTableName.Trim.Contains(" ") = True Then

                        CanonicalTableName = CanonicalTableName.Replace("[", "")
                        CanonicalTableName = CanonicalTableName.Replace("]", "")

                        TableObj.ParseTableName(CanonicalTableName, CatalogName, SchemaName, TableName)

                        ' the default else just use the canonicaltablename, which could be a proc too, no vb format anylonger
                        If CatalogName.Trim = "" And SchemaName.Trim = "" Then
                            sRealColumnName = "[" & TableName & "]"
                        Else
                            If CatalogName.Trim = "" Then
                                sRealColumnName = "[" & SchemaName.Trim & "].[" & TableName & "]"
                            Else
                                sRealColumnName = "[" & CatalogName.Trim & "].[" & SchemaName.Trim & "].[" & TableName & "]"
                            End If
                        End If

                        DBComm1.CommandText = "SELECT * FROM " & sRealColumnName

                    Else
                        ' Names without a space go into the SELECT as given, so any quoting or
                        ' qualification the caller supplied is kept exactly.
                        DBComm1.CommandText = "SELECT * FROM " & CanonicalTableName
                    End If

                    ' With CommandBehavior.SchemaOnly the provider returns column metadata without
                    ' reading table rows.
                    DbReader = DBComm1.ExecuteReader(CommandBehavior.SchemaOnly)

                    SchemaTable = DbReader.GetSchemaTable

                    If SchemaTable IsNot Nothing Then

                        For Each CurrentRow In SchemaTable.Rows
                            Item = New FileStructure

                            If Not IsDBNull(CurrentRow("ColumnName")) Then
                                ' ActualColumnName is qualified with the canonical table name, so
                                ' "dbo.Orders" and "OrderID" give "dbo.Orders.OrderID".
                                ' SyncronizeTableSchema matches columns on this exact string.
                                Item.ActualColumnName = CanonicalTableName.Trim + "." + CurrentRow("ColumnName")
                                Item.AliasColumnName = CurrentRow("ColumnName")
                                Item.SimpleColumnName = CurrentRow("ColumnName")
                                Item.DescriptiveColumnName = CurrentRow("ColumnName")
                            End If

                            If Not IsDBNull(CurrentRow("ColumnOrdinal")) Then
                                Item.Ordinal = CurrentRow("ColumnOrdinal")
                            Else
                                Item.Ordinal = 0
                            End If

                            If Not IsDBNull(CurrentRow("IsKey")) Then
                                Item.IsKey = CurrentRow("IsKey")
                            Else
                                Item.IsKey = False
                            End If

                            'Add it to the collection
                            Fields.Add(Item)
                        Next

                        'Special ODBC hack required because the .Net ODBC provider does not support
                        'the AS modifier in its column names.  So we must dynamically assign the column
                        'alias names.  This does interfere with the Tracer query, but it still works because 
                        'the actual column name gets aliased when written to the temporary table.  
                        For Each Item In Fields
                            If Item.AliasColumnName Is Nothing Then Item.AliasColumnName = ""
                            ' Example: a blank alias with SimpleColumnName "Unit Price" becomes
                            ' "UnitPrice". Aliases were copied from ColumnName above, so this
                            ' applies only where that value was blank or DBNull.
                            If Item.AliasColumnName.Trim = "" Then
                                Item.AliasColumnName = Item.SimpleColumnName.Replace(" ", "")
                            End If
                        Next

                    End If

                End If

            End If

            SchemaTable = Nothing

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

            ' Runs after the reader is closed because it makes further GetSchema calls on the same
            ' m_Connection, and many providers allow only one open reader per connection. It
            ' passes each column's details to UpdateColumnTypeInfo on Fields.
            UpdateTableSchemaTypes(CanonicalTableName, Fields)

        Catch ex As Exception

            Throw ex

        Finally

            If DBComm1 IsNot Nothing Then
                DBComm1.Dispose()
            End If
            DBComm1 = Nothing

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

        End Try


        Return Fields

    End Function

    ''' <summary>
    ''' Reads the provider's Columns collection for one table and feeds each column's ordinal,
    ''' length, precision, scale and type name into fsc through UpdateColumnTypeInfo. Providers
    ''' report these under different column names and conventions, so one Select branch per
    ''' connection type reads and normalizes them. For OleDb and Teradata, a map from numeric type
    ''' codes to names is first built from the DataTypes collection. Returns without changes when
    ''' the metadata cache is missing.
    ''' </summary>
    Private Sub UpdateTableSchemaTypes(ByVal CanonicalTableName As String, ByRef fsc As FileStructureCollection)

        Dim Catalog As String = ""
        Dim Schema As String = ""
        Dim Table As String = ""
        Dim NumberOfRestrictions As Integer = 0

        Dim MetaDataRow As DataRow
        Dim MetaDataTable As DataTable

        Dim Restrictions() As String
        Dim CatalogIndex As Integer = 1
        Dim SchemaIndex As Integer = 2

        Dim nOrdinal As Integer = 0
        Dim sColName As String = ""
        Dim nColumnLength As Integer = 0
        Dim nPrecision As Integer = 0
        Dim nScale As Integer = 0
        Dim sDatatypeName As String
        Dim nDatatype As Integer = 0

        Dim sNullable As String

        Dim DataTypeMap As Hashtable
        Dim DataTypeRow As DataRow
        Dim DataTypeTable As DataTable

        Dim zentaVioDbNull As Boolean
        Dim NullValue As String

        DataTypeTable = Nothing
        DataTypeRow = Nothing
        DataTypeMap = Nothing

        sNullable = ""

        ' OK now the schema's of each individual field may aso be wrong and since TACE relies 
        ' on that info to provide field accurate commuicaiton with the dbs we can't be missing reads
        ' on this either. 
        NullValue = ""
        zentaVioDbNull = True

        If m_AvailableMetaData Is Nothing Then
            Return
        End If

        If m_AvailableMetaData.Rows Is Nothing Then
            Return
        End If

        Dim TableObj As New TableObject

        ' The same lookup as in _GetTables, here for the Columns collection. The first matching
        ' row with a non-null count sets the array length; otherwise the length stays 0.
        For Each MetaDataRow In m_AvailableMetaData.Rows

            If Not (IsDBNull(MetaDataRow("CollectionName"))) Then

                If MetaDataRow("CollectionName") = "Columns" Then

                    If Not (IsDBNull(MetaDataRow("NumberOfRestrictions"))) Then

                        NumberOfRestrictions = MetaDataRow("NumberOfRestrictions")
                        Exit For

                    End If

                End If

            End If

        Next

        If m_ConnectionType = ConnectionTypes.Oracle Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        If m_ConnectionType = ConnectionTypes.Teradata Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        Catalog = ""
        Schema = ""
        Table = ""

        ' Example: with the default indexes and a 4-slot array, if ParseTableName yields schema
        ' "dbo" and table "Orders", the restrictions are {Nothing, "dbo", "Orders", Nothing}. For
        ' Oracle and Teradata the same parts land in slots 0 and 1. A blank schema leaves its slot
        ' Nothing, while the table slot is filled even when blank.
        TableObj.ParseTableName(CanonicalTableName, Catalog, Schema, Table)

        ' A count of 0 gives an empty array, and the unconditional table assignment below then
        ' throws IndexOutOfRangeException.
        ReDim Restrictions(NumberOfRestrictions - 1)
        If Schema IsNot Nothing AndAlso Schema.Trim <> "" Then
            Restrictions(CatalogIndex) = Schema
        End If
        Restrictions(SchemaIndex) = Table

        MetaDataTable = m_Connection.GetSchema("Columns", Restrictions)

        ' The OleDb Columns collection reports DATA_TYPE as a numeric code, so the DataTypes
        ' collection is loaded into a map from ProviderDbType to TypeName. Hashtable.Add throws on
        ' a repeated key and the catch ignores it, so the first TypeName seen for a code is kept.
        If m_ConnectionType = ConnectionTypes.Oledb Then

            DataTypeMap = New Hashtable
            DataTypeTable = m_Connection.GetSchema("DataTypes")

            If DataTypeTable IsNot Nothing Then

                For Each DataTypeRow In DataTypeTable.Rows

                    If (Not IsDBNull(DataTypeRow("ProviderDbType"))) AndAlso (Not IsDBNull(DataTypeRow("TypeName"))) Then
                        Try
                            DataTypeMap.Add(DataTypeRow("ProviderDbType"), DataTypeRow("TypeName"))
                        Catch ex As Exception
                            ' just toss the dup
                        End Try
                    End If

                Next

            End If

        End If

        ' Teradata maps ProviderDbType to the DataType column, which holds a .NET type name; this
        ' is why its branch below rewrites "SYSTEM.DATETIME" to "DATETIME". Duplicate codes are
        ' dropped the same way, keeping the first entry.
        If m_ConnectionType = ConnectionTypes.Teradata Then

            DataTypeMap = New Hashtable
            DataTypeTable = m_Connection.GetSchema("DataTypes")

            If DataTypeTable IsNot Nothing Then

                For Each DataTypeRow In DataTypeTable.Rows

                    If (Not IsDBNull(DataTypeRow("ProviderDbType"))) AndAlso (Not IsDBNull(DataTypeRow("DataType"))) Then
                        Try
                            DataTypeMap.Add(DataTypeRow("ProviderDbType"), DataTypeRow("DataType"))
                        Catch ex As Exception
                            ' just toss the dup
                        End Try
                    End If

                Next

            End If

        End If

        If MetaDataTable IsNot Nothing Then

            ' Each row describes one column. After the branch for the current provider, its values
            ' go to fsc.UpdateColumnTypeInfo together with the column name and ordinal. A row
            ' whose column name is DBNull is passed with an empty name.
            For Each MetaDataRow In MetaDataTable.Rows

                ' Every field is reset for each row. Assigning Nothing to an Integer stores 0, so
                ' a value missing from this row reads as 0 rather than carrying over from the
                ' previous column.
                sColName = ""
                nOrdinal = Nothing
                nColumnLength = Nothing
                nPrecision = Nothing
                nScale = Nothing
                sDatatypeName = ""
                nDatatype = Nothing
                zentaVioDbNull = True
                sNullable = ""

                Select Case m_ConnectionType

                    ' Oracle names its columns ID, LENGTH, PRECISION, SCALE, DATATYPE and
                    ' NULLABLE. Here SMALLDATETIME maps to DATE, not to DATETIME as in the other
                    ' branches.
                    Case ConnectionTypes.Oracle

                        ' We finaly found where to get the Native Column TypeNames for oracle and odbc, which is one of the most
                        ' problematice systems out there with respect to type matching. So here goes nothing.

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ID")) Then
                            nOrdinal = CInt(MetaDataRow("ID"))
                        End If

                        If Not IsDBNull(MetaDataRow("LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("LENGTH"))
                        End If

                        If Not IsDBNull(MetaDataRow("PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("PRECISION"))
                        End If

                        If Not IsDBNull(MetaDataRow("SCALE")) Then
                            nScale = CInt(MetaDataRow("SCALE"))
                        End If


                        If Not IsDBNull(MetaDataRow("DATATYPE")) Then
                            sDatatypeName = CStr(MetaDataRow("DATATYPE"))
                        End If

                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATE"

                        ' hmmmm. set because wrong schema said it was false when it is const behavior oracle numbers are always
                        ' nullable. leave them all set to yes always and some way id need another cache set for oracle to
                        ' insure realyl a null is being passed I think which I cant started doing yet.

                        sNullable = "Y"

                        ' NULLABLE holds "Y" or "N" text. Only an exact "N" sets zentaVioDbNull to
                        ' False; a DBNull or blank value counts as "Y".
                        If Not IsDBNull(MetaDataRow("NULLABLE")) Then
                            sNullable = CStr(MetaDataRow("NULLABLE"))
                        End If

                        If sNullable.Trim = "" Then sNullable = "Y"

                        If sNullable = "N" Then
                            zentaVioDbNull = False
                        Else
                            zentaVioDbNull = True
                        End If

                    ' For non-character types CHARACTER_MAXIMUM_LENGTH is DBNull. That leaves
                    ' nColumnLength at 0 and triggers the shift below.
                    Case ConnectionTypes.MsSql

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ORDINAL_POSITION")) Then
                            nOrdinal = CInt(MetaDataRow("ORDINAL_POSITION"))
                        End If
                        If Not IsDBNull(MetaDataRow("CHARACTER_MAXIMUM_LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("NUMERIC_PRECISION"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_SCALE")) Then
                            nScale = CInt(MetaDataRow("NUMERIC_SCALE"))
                        End If

                        If Not IsDBNull(MetaDataRow("DATA_TYPE")) Then
                            sDatatypeName = CStr(MetaDataRow("DATA_TYPE"))
                        End If

                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATETIME"

                        ' When there is no character length, precision moves into the length slot
                        ' and scale into the precision slot, while nScale keeps its value.
                        ' Example: DECIMAL(10,2) arrives as length 0, precision 10, scale 2 and
                        ' leaves as length 10, precision 2, scale 2.
                        If nColumnLength = 0 Then
                            nColumnLength = nPrecision
                            nPrecision = nScale
                        End If

                        sNullable = "YES"

                        If Not IsDBNull(MetaDataRow("IS_NULLABLE")) Then
                            sNullable = CStr(MetaDataRow("IS_NULLABLE"))
                        End If

                        If sNullable.Trim = "" Then sNullable = "YES"

                        ' Only the exact text "NO" marks the column as not nullable. DBNull or
                        ' blank defaults to "YES", and any other value counts as nullable.
                        If sNullable = "NO" Then
                            zentaVioDbNull = False
                        Else
                            zentaVioDbNull = True
                        End If

                    ' Reads the same columns and applies the same SMALLDATETIME rewrite, length
                    ' shift and IS_NULLABLE rule as the MsSql branch.
                    Case ConnectionTypes.MySQL

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ORDINAL_POSITION")) Then
                            nOrdinal = CInt(MetaDataRow("ORDINAL_POSITION"))
                        End If
                        If Not IsDBNull(MetaDataRow("CHARACTER_MAXIMUM_LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("NUMERIC_PRECISION"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_SCALE")) Then
                            nScale = CInt(MetaDataRow("NUMERIC_SCALE"))
                        End If

                        If Not IsDBNull(MetaDataRow("DATA_TYPE")) Then
                            sDatatypeName = CStr(MetaDataRow("DATA_TYPE"))
                        End If

                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATETIME"

                        If nColumnLength = 0 Then
                            nColumnLength = nPrecision
                            nPrecision = nScale
                        End If


                        sNullable = "YES"

                        If Not IsDBNull(MetaDataRow("IS_NULLABLE")) Then
                            sNullable = CStr(MetaDataRow("IS_NULLABLE"))
                        End If

                        If sNullable.Trim = "" Then sNullable = "YES"

                        If sNullable = "NO" Then
                            zentaVioDbNull = False
                        Else
                            zentaVioDbNull = True
                        End If

                    ' Unlike MsSql and MySQL, this branch neither rewrites SMALLDATETIME nor
                    ' shifts precision into the length slot. A numeric column therefore keeps
                    ' length 0, with precision and scale in their own slots.
                    Case ConnectionTypes.PostgreSQL

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ORDINAL_POSITION")) Then
                            nOrdinal = CInt(MetaDataRow("ORDINAL_POSITION"))
                        End If
                        If Not IsDBNull(MetaDataRow("CHARACTER_MAXIMUM_LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("NUMERIC_PRECISION"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_SCALE")) Then
                            nScale = CInt(MetaDataRow("NUMERIC_SCALE"))
                        End If

                        If Not IsDBNull(MetaDataRow("DATA_TYPE")) Then
                            sDatatypeName = CStr(MetaDataRow("DATA_TYPE"))
                        End If

                        sNullable = "YES"

                        If Not IsDBNull(MetaDataRow("IS_NULLABLE")) Then
                            sNullable = CStr(MetaDataRow("IS_NULLABLE"))
                        End If

                        If sNullable.Trim = "" Then sNullable = "YES"

                        If sNullable = "NO" Then
                            zentaVioDbNull = False
                        Else
                            zentaVioDbNull = True
                        End If

                    ' Teradata rows give no ordinal, so nOrdinal stays 0. The type name comes from
                    ' the ProviderDbType map built above. Hashtable returns Nothing for a code it
                    ' does not hold, CStr of Nothing is Nothing, and the Finally turns that into
                    ' "".
                    Case ConnectionTypes.Teradata

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("CHARACTER_MAXIMUM_LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("CHARACTER_MAXIMUM_LENGTH"))
                        End If

                        If Not IsDBNull(MetaDataRow("NUMERIC_PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("NUMERIC_PRECISION"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_SCALE")) Then
                            nScale = CInt(MetaDataRow("NUMERIC_SCALE"))
                        End If

                        If Not IsDBNull(MetaDataRow("PROVIDERDBTYPE")) Then
                            sDatatypeName = ""
                            nDatatype = CInt(MetaDataRow("PROVIDERDBTYPE"))
                            If DataTypeMap IsNot Nothing Then
                                Try
                                    sDatatypeName = CStr(DataTypeMap.Item(nDatatype))
                                Catch ex As Exception
                                Finally
                                    If sDatatypeName Is Nothing Then sDatatypeName = ""
                                End Try
                            End If
                        End If

                        ' The map yields .NET type names, so "System.DateTime" is folded to
                        ' DATETIME here, before the zero-size rule tests for DATE or DATETIME.
                        If sDatatypeName.ToUpper = "SYSTEM.DATETIME" Then sDatatypeName = "DATETIME"
                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATETIME"

                        ' A date column reporting no length, precision or scale gets length 23.
                        ' This runs before the shift below, which then leaves the column alone
                        ' because its length is no longer 0.
                        If nColumnLength = 0 And nPrecision = 0 And nScale = 0 Then
                            If sDatatypeName.ToUpper = "DATE" Or sDatatypeName.ToUpper = "DATETIME" Then
                                nColumnLength = 23
                            End If
                        End If

                        ' The same shift as in MsSql: with no length, precision becomes the length
                        ' and scale becomes the precision.
                        If nColumnLength = 0 Then
                            nColumnLength = nPrecision
                            nPrecision = nScale
                        End If

                    ' DB2 rows also lack an ordinal. COLUMN_SIZE fills the length, DECIMAL_DIGITS
                    ' the precision slot and NUM_PREC_RADIX the scale slot, and no shift is
                    ' applied afterwards.
                    Case ConnectionTypes.DB2

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("COLUMN_SIZE")) Then
                            nColumnLength = CInt(MetaDataRow("COLUMN_SIZE"))
                        End If
                        If Not IsDBNull(MetaDataRow("DECIMAL_DIGITS")) Then
                            nPrecision = CInt(MetaDataRow("DECIMAL_DIGITS"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUM_PREC_RADIX")) Then
                            nScale = CInt(MetaDataRow("NUM_PREC_RADIX"))
                        End If

                        If Not IsDBNull(MetaDataRow("DATA_TYPE_NAME")) Then
                            sDatatypeName = CStr(MetaDataRow("DATA_TYPE_NAME"))
                        End If

                        ' TIMESTAMP is renamed DATE before the zero-size rule, so timestamp
                        ' columns with no size also get length 23. REAL becomes DECIMAL and
                        ' SMALLINT becomes INTEGER.
                        If sDatatypeName.ToUpper = "TIMESTAMP" Then sDatatypeName = "DATE"
                        If sDatatypeName.ToUpper = "REAL" Then sDatatypeName = "DECIMAL"
                        If sDatatypeName.ToUpper = "SMALLINT" Then sDatatypeName = "INTEGER"


                        ' If column size, decimal digits, or radix are zero, it generally means it's a text column or something
                        ' For default values, might need to set this to 20 maybe, 20 by 3 and 15 as before
                        ' setting back to 20 by 3 and 23
                        If nColumnLength = 0 And nPrecision = 0 And nScale = 0 Then
                            If sDatatypeName.ToUpper = "DATE" Or sDatatypeName.ToUpper = "DATETIME" Then
                                nColumnLength = 23
                            End If
                        End If

                    ' Uses the same column names and shift as MsSql, but IS_NULLABLE is read with
                    ' CBool, so the provider's value must convert to a Boolean. A DBNull leaves
                    ' zentaVioDbNull True.
                    Case ConnectionTypes.SqlLite

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ORDINAL_POSITION")) Then
                            nOrdinal = CInt(MetaDataRow("ORDINAL_POSITION"))
                        End If
                        If Not IsDBNull(MetaDataRow("CHARACTER_MAXIMUM_LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("NUMERIC_PRECISION"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_SCALE")) Then
                            nScale = CInt(MetaDataRow("NUMERIC_SCALE"))
                        End If

                        If Not IsDBNull(MetaDataRow("DATA_TYPE")) Then
                            sDatatypeName = CStr(MetaDataRow("DATA_TYPE"))
                        End If

                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATETIME"

                        If nColumnLength = 0 Then
                            nColumnLength = nPrecision
                            nPrecision = nScale
                        End If


                        ' if it's nullable, leave it blank
                        zentaVioDbNull = True
                        If Not IsDBNull(MetaDataRow("IS_NULLABLE")) Then
                            zentaVioDbNull = CBool(MetaDataRow("IS_NULLABLE"))
                        End If

                    'Schema returns the following columns.
                    'TABLE_CAT (String) -- Qualifier name.
                    'TABLE_SCHEM (String) -- Owner name.
                    'TABLE_NAME (String) -- Table name. 
                    'COLUMN_NAME (String) -- Column name.
                    'DATA_TYPE (Int16) -- Numeric representation of the SQL data type. This value is the same as the ODBC SQL data type.
                    'TYPE_NAME (String) -- Name that identifies the column data type.
                    'COLUMN_SIZE (Int32) -- Applicable only to character columns and decimal columns. 
                    'Contains the maximum number of characters permitted in the column or the precision of the column.


                    Case ConnectionTypes.Odbc

                        ' ODBC rows use the catalog names listed above: COLUMN_SIZE fills the
                        ' length, DECIMAL_DIGITS the precision and TYPE_NAME the type. No shift is
                        ' applied.
                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ORDINAL_POSITION")) Then
                            nOrdinal = CInt(MetaDataRow("ORDINAL_POSITION"))
                        End If


                        If Not IsDBNull(MetaDataRow("COLUMN_SIZE")) Then
                            nColumnLength = CInt(MetaDataRow("COLUMN_SIZE"))
                        End If
                        If Not IsDBNull(MetaDataRow("DECIMAL_DIGITS")) Then
                            nPrecision = CInt(MetaDataRow("DECIMAL_DIGITS"))
                        End If

                        ' isn't used yet for these.
                        nScale = 0

                        If Not IsDBNull(MetaDataRow("TYPE_NAME")) Then
                            sDatatypeName = CStr(MetaDataRow("TYPE_NAME"))
                        End If

                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATETIME"

                        ' it says 1 because the virtList schema it uses doesn like nullable as part of the schema and there 
                        ' no good way to test for it unless you already have a row. This is just about the best that
                        ' cam be done with this provider.
                        NullValue = 1
                        ' NullValue is a String, so the default 1 is stored as "1", and the
                        ' comparison with 0 converts it back to a number. Only a NULLABLE value of
                        ' 0 sets zentaVioDbNull to False.
                        If Not IsDBNull(MetaDataRow("NULLABLE")) Then
                            NullValue = MetaDataRow("NULLABLE")
                        End If

                        If NullValue = 0 Then
                            zentaVioDbNull = False
                        Else
                            zentaVioDbNull = True
                        End If

                    ' OleDb gives a numeric DATA_TYPE code, which is translated through the
                    ' TypeName map built earlier; an unmapped code leaves the name "". The
                    ' zero-size date rule and the length shift follow, as in the Teradata branch,
                    ' then a CBool read of IS_NULLABLE, as in the SqlLite branch.
                    Case ConnectionTypes.Oledb

                        If Not IsDBNull(MetaDataRow("COLUMN_NAME")) Then
                            sColName = CStr(MetaDataRow("COLUMN_NAME"))
                        End If

                        If Not IsDBNull(MetaDataRow("ORDINAL_POSITION")) Then
                            nOrdinal = CInt(MetaDataRow("ORDINAL_POSITION"))
                        End If

                        If Not IsDBNull(MetaDataRow("CHARACTER_MAXIMUM_LENGTH")) Then
                            nColumnLength = CInt(MetaDataRow("CHARACTER_MAXIMUM_LENGTH"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_PRECISION")) Then
                            nPrecision = CInt(MetaDataRow("NUMERIC_PRECISION"))
                        End If
                        If Not IsDBNull(MetaDataRow("NUMERIC_SCALE")) Then
                            nScale = CInt(MetaDataRow("NUMERIC_SCALE"))
                        End If

                        If Not IsDBNull(MetaDataRow("DATA_TYPE")) Then
                            sDatatypeName = ""
                            nDatatype = CInt(MetaDataRow("DATA_TYPE"))
                            If DataTypeMap IsNot Nothing Then
                                Try
                                    sDatatypeName = CStr(DataTypeMap.Item(nDatatype))
                                Catch ex As Exception
                                Finally
                                    If sDatatypeName Is Nothing Then sDatatypeName = ""
                                End Try
                            End If
                        End If


                        If sDatatypeName.ToUpper = "SMALLDATETIME" Then sDatatypeName = "DATETIME"

                        If nColumnLength = 0 And nPrecision = 0 And nScale = 0 Then


                            If sDatatypeName.ToUpper = "DATE" Or sDatatypeName.ToUpper = "DATETIME" Then
                                nColumnLength = 23
                            End If

                        End If

                        If nColumnLength = 0 Then
                            nColumnLength = nPrecision
                            nPrecision = nScale
                        End If


                        ' if it's nullable, leave it blank
                        zentaVioDbNull = True
                        If Not IsDBNull(MetaDataRow("IS_NULLABLE")) Then
                            zentaVioDbNull = CBool(MetaDataRow("IS_NULLABLE"))
                        End If

                End Select

                ' save all that data
                fsc.UpdateColumnTypeInfo(sColName, nOrdinal, nColumnLength, nPrecision, nScale, sDatatypeName)

            Next


        End If


    End Sub

    ''' <summary>
    ''' Brings tbl.FileStructure in line with the live table and returns the columns it removed.
    ''' Three passes run in order. First, each live column either updates the matching entry's type,
    ''' size, precision and key flag, or is cloned and inserted at its ordinal. Second, clones of
    ''' entries the live table lacks are collected. Third, those entries are removed. Example:
    ''' stored A, B, C against live A, C, D leaves A, C, D and returns a list holding B.
    ''' </summary>
    Public Function SyncronizeTableSchema(ByRef tbl As TableObject) As ArrayList

        Dim CurrentColumn As FileStructure
        Dim MatchingColumn As FileStructure

        Dim tblSyncList As New ArrayList
        Dim AddObj As FileStructure

        ' Matching compares ActualColumnName, which GetTableSchema builds as the canonical table
        ' name, a dot and the column name. Entries in tbl must use the same prefix; otherwise
        ' every live column looks new and every stored one is removed.
        Dim fsc As FileStructureCollection = GetTableSchema(tbl.CanonicalTableName)

        If fsc IsNot Nothing Then

            ' Remove all tbl.FileStructure columns from todo list that dont exist in e-schema fsc
            For Each CurrentColumn In fsc
                MatchingColumn = tbl.FileStructure.GetByActualColumnName(CurrentColumn.ActualColumnName)
                If MatchingColumn IsNot Nothing Then
                    ' update the other fields too.
                    MatchingColumn.Datatype = CurrentColumn.Datatype
                    MatchingColumn.ColumnSize = CurrentColumn.ColumnSize
                    MatchingColumn.NumericPrecision = CurrentColumn.NumericPrecision
                    MatchingColumn.IsKey = CurrentColumn.IsKey

                Else
                    MatchingColumn = CurrentColumn.Clone
                    ' The live column's ordinal from the schema table is used directly as the list
                    ' index for the insert.
                    tbl.FileStructure.Insert(MatchingColumn.Ordinal, MatchingColumn)
                End If

            Next

            For Each CurrentColumn In tbl.FileStructure
                MatchingColumn = fsc.GetByActualColumnName(CurrentColumn.ActualColumnName)
                If MatchingColumn Is Nothing Then
                    ' Clones are collected here and removed in a separate loop, so
                    ' tbl.FileStructure is not changed while this loop enumerates it. The clones
                    ' are what the caller receives.
                    AddObj = CurrentColumn.Clone
                    tblSyncList.Add(AddObj)
                End If
            Next

            For Each CurrentColumn In tblSyncList
                ' remove all tbl.fields that are to be synced from tbl collection
                tbl.FileStructure.RemoveByActualColumnName(CurrentColumn.ActualColumnName)
            Next

        End If

        Return tblSyncList

    End Function

#End Region

#Region " Get Procedures, Parameters, Create "

    ''' <summary>
    ''' Returns the provider's raw Procedures collection. The restriction slots are sized and placed
    ''' as in _GetTables: the Schema argument goes into slot 1, or slot 0 for Oracle and Teradata.
    ''' "*" skips restrictions entirely.
    ''' </summary>
    Public Function GetProcedures(ByVal Schema As String) As DataTable

        Dim MetaDataRow As DataRow
        Dim MetaDataTable As DataTable
        Dim CollectionName As Object
        Dim NumberOfRestrictions As Integer = 0
        Dim ProcedureName As String
        Dim Restrictions() As String
        Dim CatalogIndex As Integer = 1
        Dim SchemaIndex As Integer = 2

        Dim CatalogName As String = ""
        Dim SchemaName As String = ""
        ProcedureName = ""
        Dim CanonicalTableName As String = ""

        CollectionName = "Procedures"

        If m_AvailableMetaData Is Nothing Then
            Return Nothing
        End If

        If m_AvailableMetaData.Rows Is Nothing Then
            Return Nothing
        End If

        If m_AvailableMetaData IsNot Nothing Then
            For Each MetaDataRow In m_AvailableMetaData.Rows
                If (Not IsDBNull(MetaDataRow("CollectionName"))) Then
                    If MetaDataRow("CollectionName") = CollectionName Then
                        If Not (IsDBNull(MetaDataRow("NumberOfRestrictions"))) Then
                            NumberOfRestrictions = MetaDataRow("NumberOfRestrictions")
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        If m_ConnectionType = ConnectionTypes.Oracle Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        If m_ConnectionType = ConnectionTypes.Teradata Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        ReDim Restrictions(NumberOfRestrictions - 1)
        If Schema.Trim <> "*" Then
            Restrictions(CatalogIndex) = Schema
            MetaDataTable = m_Connection.GetSchema(CollectionName, Restrictions)
        Else
            MetaDataTable = m_Connection.GetSchema(CollectionName)
        End If

        Return MetaDataTable

    End Function

    ''' <summary>
    ''' Works like GetProcedures, but ProcedureName also goes into the SchemaIndex slot (2, or 1 for
    ''' Oracle and Teradata). Example with four slots: Schema "dbo" and name "LoadOrders" give
    ''' {Nothing, "dbo", "LoadOrders", Nothing}.
    ''' </summary>
    Public Function GetProcedure(ByVal Schema As String, ByVal ProcedureName As String) As DataTable

        Dim MetaDataRow As DataRow
        Dim MetaDataTable As DataTable
        Dim CollectionName As Object
        Dim NumberOfRestrictions As Integer = 0
        Dim Restrictions() As String
        Dim CatalogIndex As Integer = 1
        Dim SchemaIndex As Integer = 2

        Dim CatalogName As String = ""
        Dim SchemaName As String = ""
        Dim CanonicalTableName As String = ""

        CollectionName = "Procedures"

        If m_AvailableMetaData Is Nothing Then
            Return Nothing
        End If

        If m_AvailableMetaData.Rows Is Nothing Then
            Return Nothing
        End If

        If m_AvailableMetaData IsNot Nothing Then
            For Each MetaDataRow In m_AvailableMetaData.Rows
                If (Not IsDBNull(MetaDataRow("CollectionName"))) Then
                    If MetaDataRow("CollectionName") = CollectionName Then
                        If Not (IsDBNull(MetaDataRow("NumberOfRestrictions"))) Then
                            NumberOfRestrictions = MetaDataRow("NumberOfRestrictions")
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        If m_ConnectionType = ConnectionTypes.Oracle Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        If m_ConnectionType = ConnectionTypes.Teradata Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        ReDim Restrictions(NumberOfRestrictions - 1)
        If Schema.Trim <> "*" Then
            Restrictions(CatalogIndex) = Schema
            Restrictions(SchemaIndex) = ProcedureName
            MetaDataTable = m_Connection.GetSchema(CollectionName, Restrictions)
        Else
            ' With "*" only the schema slot stays empty. The array is still sent, so the procedure
            ' name filter applies.
            Restrictions(SchemaIndex) = ProcedureName
            MetaDataTable = m_Connection.GetSchema(CollectionName, Restrictions)
        End If

        Return MetaDataTable

    End Function

    ''' <summary>
    ''' Uses the same slot layout as GetProcedure, applied to the ProcedureParameters collection.
    ''' The provider's table is returned unchanged.
    ''' </summary>
    Public Function GetProcedureParameters(ByVal Schema As String, ByVal ProcedureName As String) As DataTable

        Dim MetaDataRow As DataRow
        Dim MetaDataTable As DataTable
        Dim CollectionName As Object
        Dim NumberOfRestrictions As Integer = 0
        Dim Restrictions() As String
        Dim CatalogIndex As Integer = 1
        Dim SchemaIndex As Integer = 2

        Dim CatalogName As String = ""
        Dim SchemaName As String = ""
        Dim CanonicalTableName As String = ""

        CollectionName = "ProcedureParameters"

        If m_AvailableMetaData Is Nothing Then
            Return Nothing
        End If

        If m_AvailableMetaData.Rows Is Nothing Then
            Return Nothing
        End If

        If m_AvailableMetaData IsNot Nothing Then
            For Each MetaDataRow In m_AvailableMetaData.Rows
                If (Not IsDBNull(MetaDataRow("CollectionName"))) Then
                    If MetaDataRow("CollectionName") = CollectionName Then
                        If Not (IsDBNull(MetaDataRow("NumberOfRestrictions"))) Then
                            NumberOfRestrictions = MetaDataRow("NumberOfRestrictions")
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        If m_ConnectionType = ConnectionTypes.Oracle Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        If m_ConnectionType = ConnectionTypes.Teradata Then
            CatalogIndex = 0
            SchemaIndex = 1
        End If

        ReDim Restrictions(NumberOfRestrictions - 1)
        If Schema.Trim <> "*" Then
            Restrictions(CatalogIndex) = Schema
            Restrictions(SchemaIndex) = ProcedureName
            MetaDataTable = m_Connection.GetSchema(CollectionName, Restrictions)
        Else
            Restrictions(SchemaIndex) = ProcedureName
            MetaDataTable = m_Connection.GetSchema(CollectionName, Restrictions)
        End If

        Return MetaDataTable

    End Function

    ''' <summary>
    ''' Runs ProcCode as a single text command on m_Connection, so Connect must have run. For
    ''' Teradata the command is held in an Object variable and ExecuteCreateProcedure is called by
    ''' late binding, which needs Option Strict off; the other types use ExecuteNonQuery. The method
    ''' returns True on success, and any failure is rethrown rather than returned as False.
    ''' </summary>
    Public Function CreateProcedure(ByVal ProcCode As String) As Boolean

        Dim DbCommand As DbCommand
        Dim StuffObj As Object ' the trick to getting this to work with all .net and fw versions at once
        Dim Rtrn As Boolean = False

        Try

            DbCommand = m_Factory.CreateCommand
            DbCommand.Connection = m_Connection
            DbCommand.CommandText = ProcCode
            DbCommand.CommandType = CommandType.Text
            DbCommand.CommandTimeout = m_InternalCommandTimeout

            If m_ConnectionType = ConnectionTypes.Teradata Then

                StuffObj = DbCommand

                'This used to be straight code in .net 2, NOT 3.5, but we're late binding to it now to remove
                'all .net 2 dependendcies.
                StuffObj.ExecuteCreateProcedure(True)

            Else
                DbCommand.ExecuteNonQuery()
            End If

            Rtrn = True

        Catch ex As Exception
            Rtrn = False
            Throw ex
        End Try

        Return Rtrn

    End Function

    ''' <summary>
    ''' Runs SHOW PROCEDURE with the name inserted exactly as given, so the caller must supply any
    ''' qualification or quoting. Column 0 of every row is concatenated in order with nothing added
    ''' between rows; a result with no rows returns "".
    ''' </summary>
    Public Function GetTeradataProcedureCode(ByVal Procedure As String) As String

        Dim sSql As String

        Dim DBC As DbCommand
        Dim DBR As DbDataReader

        Dim NL As String
        Dim FoundCode As Boolean = False

        sSql = ""
        NL = vbNewLine

        Try

            DBC = m_Factory.CreateCommand
            DBC.Connection = m_Connection
            DBC.CommandText = "SHOW PROCEDURE " & Procedure

            DBC.CommandType = CommandType.Text
            DBC.CommandTimeout = m_InternalCommandTimeout
            DBR = DBC.ExecuteReader


            Do While DBR.Read
                If Not IsDBNull(DBR(0)) Then
                    sSql += DBR(0)
                End If

            Loop

            FoundCode = True

        Catch ex As Exception
            ' DB Error occured.
            FoundCode = False
            Throw ex
        End Try


        Return sSql

    End Function


    Public Function GetDB2ProcedureCode(ByVal Schema As String, ByVal Procedure As String) As String

        Dim sSql As String

        Dim DBC As DbCommand
        Dim DBR As DbDataReader

        Dim NL As String
        Dim FoundCode As Boolean = False

        sSql = ""
        NL = vbNewLine

        Dim sCmd As String = ""

        ' Schema and name are upper-cased before the lookup, and single quotes are doubled inside
        ' the literals. So "app" and "o'load" are matched as 'APP' and 'O''LOAD'.
        Schema = Schema.ToUpper
        Procedure = Procedure.ToUpper

        sCmd = "SELECT ROUTINE_DEFINITION FROM SYSIBM.ROUTINES WHERE ROUTINE_SCHEMA = '" & Replace(Schema, "'", "''") & "' AND ROUTINE_NAME = '" & Replace(Procedure, "'", "''") & "'"

        Try

            DBC = m_Factory.CreateCommand
            DBC.Connection = m_Connection
            DBC.CommandText = sCmd
            DBC.CommandType = CommandType.Text
            DBC.CommandTimeout = m_InternalCommandTimeout
            DBR = DBC.ExecuteReader

            If DBR IsNot Nothing Then
                ' Only the first row's ROUTINE_DEFINITION is returned; when there is no row, the
                ' result is "".
                If DBR.Read Then
                    sSql = DBR.GetString(0)
                End If
            End If

            FoundCode = True

        Catch ex As Exception
            ' DB Error occured.
            FoundCode = False
            Throw ex
        End Try


        Return sSql

    End Function

    ''' <summary>
    ''' Builds a complete CREATE OR REPLACE PROCEDURE statement on the server from the _v_procedure
    ''' system view. The statement has the signature, a RETURNS clause, LANGUAGE NZPLSQL, EXECUTE AS
    ''' OWNER or CALLER, and the stored source wrapped in BEGIN_PROC and END_PROC, with CR LF
    ''' between the parts. Unlike the DB2 lookup, names are compared without upper-casing.
    ''' </summary>
    Public Function GetNetezzaProcedureCode(ByVal Schema As String, ByVal Procedure As String) As String

        Dim sSql As String

        Dim DBC As DbCommand
        Dim DBR As DbDataReader

        Dim NL As String
        Dim FoundCode As Boolean = False

        sSql = ""
        NL = vbNewLine

        Dim sCmd As String = ""

        Schema = Schema
        Procedure = Procedure

        sCmd = ""
        sCmd &= "SELECT"
        sCmd &= "      'CREATE or REPLACE PROCEDURE  ' || _v_procedure.PROCEDURESIGNATURE || CHR(13) || Chr(10) || "
        ' Character and NUMERIC return types get "(ANY)" appended, so a stored return type of
        ' NUMERIC is rendered as "RETURNS NUMERIC(ANY)". Other types are written unchanged.
        sCmd &= "      CASE WHEN UPPER(_v_procedure.returns) "
        sCmd &= "           IN ( 'CHARACTER', 'CHARACTER VARYING', 'NATIONAL CHARACTER', 'NATIONAL CHARACTER VARYING', 'NUMERIC') "
        sCmd &= "           THEN 'RETURNS ' || _v_procedure.returns || '(ANY)' "
        sCmd &= "           ELSE 'RETURNS ' || _v_procedure.returns "
        sCmd &= "      END || CHR(13) || Chr(10) ||  "
        sCmd &= "    'LANGUAGE NZPLSQL' || CHR(13) || Chr(10) ||  "
        sCmd &= vbTab & "CASE WHEN EXECUTEDASOWNER THEN 'EXECUTE AS OWNER' "
        sCmd &= "                              ELSE 'EXECUTE AS CALLER'" & vbTab & " "
        sCmd &= vbTab & "END  || CHR(13) || Chr(10) ||  "
        sCmd &= " "
        sCmd &= vbTab & "'AS BEGIN_PROC ' || "
        sCmd &= vbTab & "TRIM(PROCEDURESOURCE) || "
        sCmd &= vbTab & "' END_PROC;' "
        sCmd &= "from      _v_procedure "
        ' Only rows with objid above 200000 are considered. Owner and name must match exactly
        ' after quote doubling.
        sCmd &= "where     _v_procedure.objid > 200000 "
        sCmd &= "          and _v_procedure.PROCEDURE = '" & Replace(Procedure, "'", "''") & "' and _v_procedure.OWNER = '" & Replace(Schema, "'", "''") & "' "
        ' Only the first row is read, so when several overloads share the name, the first
        ' signature in this order is the one returned.
        sCmd &= "order by  _v_procedure.procedure, _v_procedure.PROCEDURESIGNATURE"


        Try

            DBC = m_Factory.CreateCommand
            DBC.Connection = m_Connection
            DBC.CommandText = sCmd
            DBC.CommandType = CommandType.Text
            DBC.CommandTimeout = m_InternalCommandTimeout
            DBR = DBC.ExecuteReader

            If DBR IsNot Nothing Then
                If DBR.Read Then
                    sSql = DBR.GetString(0)
                End If
            End If

            FoundCode = True

        Catch ex As Exception
            ' DB Error occured.
            FoundCode = False
            Throw ex
        End Try


        Return sSql

    End Function

#End Region

#Region " Datasource Name from Connectstring "

    ' MS SQL Connections  uses:            Data Source  (.)
    ' ODBC Connections uses:                    DSN
    ' OLEDB Connections uses:           Data Source
    ' Oracle Connections uses:          Data Source  (tnsname for oracle installation in tnsnames.ora)

    Private Function DeriveDataSourceFromConnectString() As String

        ' Picks the connect-string key that names the server or file for each type: DSN for Odbc,
        ' server for PostgreSQL and data source for the rest, matched regardless of case. A key
        ' absent from the connect string makes the builder's indexer throw. An unlisted type
        ' returns the whole normalized connect string. Example: Odbc with "DSN=Warehouse;UID=u"
        ' returns "Warehouse".
        Select Case m_ConnectionType

            Case ConnectionTypes.MsSql
                Return CStr(m_ConnectStringBuilder("data source"))

            Case ConnectionTypes.Odbc
                Return CStr(m_ConnectStringBuilder("DSN"))

            Case ConnectionTypes.Oledb
                Return CStr(m_ConnectStringBuilder("data source"))

            Case ConnectionTypes.Oracle
                Return CStr(m_ConnectStringBuilder("data source"))

            Case ConnectionTypes.SqlLite
                Return CStr(m_ConnectStringBuilder("data source"))

            Case ConnectionTypes.Teradata
                Return CStr(m_ConnectStringBuilder("data source"))

            Case ConnectionTypes.PostgreSQL
                Return CStr(m_ConnectStringBuilder("server"))

            Case ConnectionTypes.MySQL
                Return CStr(m_ConnectStringBuilder("data source"))

            Case ConnectionTypes.DB2
                Return CStr(m_ConnectStringBuilder("data source"))

            Case Else
                Return m_ConnectStringBuilder.ToString

        End Select

    End Function

#End Region

#Region " Database Collection Name "

    ' "Catalogs" contains a list of available databases
    ' Microsoft OLE DB Provider for Oracle uses a "Databases" collection.

    Private Function GetDatabaseCollectionName() As String

        ' Scans the cached metadata in row order and stops at the first row named either Catalogs
        ' or Databases, so if both exist, the one listed first wins. Returns the sentinel "NA"
        ' when neither is listed or the cache is Nothing, which sends Connect to
        ' DeriveDataSourceFromConnectString.
        Dim bHasCatalogs As Boolean
        Dim bHasDatabases As Boolean
        Dim MetaDataRow As DataRow = Nothing

        bHasDatabases = False
        bHasCatalogs = False

        If m_AvailableMetaData IsNot Nothing Then

            For Each MetaDataRow In m_AvailableMetaData.Rows

                If (Not IsDBNull(MetaDataRow("CollectionName"))) Then

                    If MetaDataRow("CollectionName") = "Catalogs" Then
                        bHasCatalogs = True
                        Exit For
                    ElseIf MetaDataRow("CollectionName") = "Databases" Then
                        bHasDatabases = True
                        Exit For
                    End If

                End If

            Next

        End If

        If bHasCatalogs = True Then
            Return "Catalogs"
        ElseIf bHasDatabases = True Then
            Return "Databases"
        Else
            Return "NA"
        End If

    End Function

#End Region

#Region " Get PK FK relationships "

    ''' <summary>
    ''' Returns foreign-key column pairs for the named referencing tables as a DataTable. Both
    ''' supported providers give the same twelve columns: catalog, schema, table, column and
    ''' position for each side, plus both constraint names. Only MsSql and Oracle build a query; any
    ''' other type, or no connection, returns an empty table. Matching uses the upper-cased table
    ''' name only, so same-named tables in different schemas all match.
    ''' </summary>
    Public Function GetPKFKRelationships(ByVal TablesArray As ArrayList) As DataTable

        Dim CanonicalTableName As String
        Dim SqlQuery As String
        Dim DbCommand1 As DbCommand = Nothing

        Dim RtrnData As New DataTable
        Dim bFirst As Boolean

        Dim DbReader As Common.DbDataReader = Nothing
        Dim CatalogName As String
        Dim SchemaName As String
        Dim TableObj As New TableObject
        Dim TableName As String
        Dim FkTableName As String
        Dim Separator As String
        Dim WhereClause As String

        CanonicalTableName = ""
        CatalogName = ""
        SchemaName = ""
        TableName = ""
        SqlQuery = ""
        WhereClause = ""
        FkTableName = ""
        Separator = ""
        bFirst = True

        Try

            WhereClause = ""

            If TablesArray IsNot Nothing AndAlso TablesArray.Count > 0 Then
                For Each FkTableName In TablesArray
                    If bFirst Then
                        Separator = ""
                        bFirst = False
                    Else
                        Separator = ", "

                    End If
                    ' Example: {"orders", " Line'Items "} becomes 'ORDERS', 'LINE''ITEMS'. Each
                    ' name is upper-cased, trimmed and has single quotes doubled before being
                    ' joined with commas.
                    WhereClause &= Separator & "'" & FkTableName.ToUpper.Trim.Replace("'", "''") & "'"
                Next

            End If

            ' An empty or missing list becomes IN (NULL), which matches no row, so the query still
            ' runs and returns its columns with no rows.
            If WhereClause = "" Then WhereClause = "NULL"

            If m_Connection IsNot Nothing Then

                DbCommand1 = m_Connection.CreateCommand
                DbCommand1.CommandTimeout = m_InternalCommandTimeout

                If DbCommand1 IsNot Nothing Then

                    Select Case m_ConnectionType

                        ' Joins each referential constraint to its own key columns and to the
                        ' columns of the unique key it references. The two sides are paired by
                        ' ORDINAL_POSITION, so multi-column keys line up column by column.
                        Case ConnectionTypes.MsSql

                            SqlQuery = ""
                            SqlQuery &= "SELECT "
                            SqlQuery &= "    FK.TABLE_CATALOG     AS FK_TABLE_CATALOG, "
                            SqlQuery &= "    FK.TABLE_SCHEMA      AS FK_TABLE_SCHEMA, "
                            SqlQuery &= "    FK.TABLE_NAME        AS FK_TABLE_NAME, "
                            SqlQuery &= "    FK.COLUMN_NAME       AS FK_COLUMN_NAME, "
                            SqlQuery &= "    FK.ORDINAL_POSITION  AS FK_ORDINAL_POSITION, "
                            SqlQuery &= "    PK.TABLE_CATALOG     AS UQ_TABLE_CATALOG, "
                            SqlQuery &= "    PK.TABLE_SCHEMA      AS UQ_TABLE_SCHEMA, "
                            SqlQuery &= "    PK.TABLE_NAME        AS UQ_TABLE_NAME, "
                            SqlQuery &= "    PK.COLUMN_NAME       AS UQ_COLUMN_NAME, "
                            SqlQuery &= "    PK.ORDINAL_POSITION  AS UQ_ORDINAL_POSITION, "
                            SqlQuery &= "    FK.CONSTRAINT_NAME   AS FK_CONSTRAINT_NAME, "
                            SqlQuery &= "    PK.CONSTRAINT_NAME   AS UQ_CONSTRAINT_NAME "
                            SqlQuery &= "FROM INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS RC "
                            SqlQuery &= "   JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE FK "
                            SqlQuery &= "      ON     FK.CONSTRAINT_CATALOG = RC.CONSTRAINT_CATALOG "
                            SqlQuery &= "         AND FK.CONSTRAINT_SCHEMA = RC.CONSTRAINT_SCHEMA "
                            SqlQuery &= "         AND FK.CONSTRAINT_NAME = RC.CONSTRAINT_NAME "
                            SqlQuery &= "   JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE PK "
                            SqlQuery &= "      ON     PK.CONSTRAINT_CATALOG = RC.UNIQUE_CONSTRAINT_CATALOG "
                            SqlQuery &= "         AND PK.CONSTRAINT_SCHEMA = RC.UNIQUE_CONSTRAINT_SCHEMA "
                            SqlQuery &= "         AND PK.CONSTRAINT_NAME = RC.UNIQUE_CONSTRAINT_NAME "
                            SqlQuery &= "         AND PK.ORDINAL_POSITION = FK.ORDINAL_POSITION "
                            SqlQuery &= "WHERE UPPER(FK.TABLE_NAME) IN (" & WhereClause & ") "
                            SqlQuery &= "ORDER BY FK.TABLE_NAME, FK.ORDINAL_POSITION, PK.TABLE_NAME, PK.ORDINAL_POSITION "



                        Case ConnectionTypes.Oracle

                            ' Builds the same result shape from ALL_CONS_COLUMNS and
                            ' ALL_CONSTRAINTS. Subquery b pairs each column of an 'R' constraint
                            ' with the referenced constraint, and the outer join takes the
                            ' referenced column at the same position. The catalog columns are
                            ' empty literals, so the column set matches the MsSql query.
                            SqlQuery = ""
                            SqlQuery &= "select "
                            SqlQuery &= "    '' as FK_TABLE_CATALOG, "
                            SqlQuery &= "    b.FK_TABLE_SCHEMA, "
                            SqlQuery &= "    b.FK_TABLE_NAME, "
                            SqlQuery &= "    b.FK_COLUMN_NAME, "
                            SqlQuery &= "    b.FK_ORDINAL_POSITION, "
                            SqlQuery &= "    '' as UQ_TABLE_CATALOG, "
                            SqlQuery &= "    b.UQ_TABLE_SCHEMA, "
                            SqlQuery &= "    b.UQ_TABLE_NAME, "
                            SqlQuery &= "    a.COLUMN_NAME as UQ_COLUMN_NAME, "
                            SqlQuery &= "    a.POSITION as UQ_ORDINAL_POSITION, "
                            SqlQuery &= "    b.FK_CONSTRAINT_NAME, "
                            SqlQuery &= "    b.UQ_CONSTRAINT_NAME "

                            SqlQuery &= "FROM ALL_CONS_COLUMNS a,  "
                            SqlQuery &= "    (select "
                            SqlQuery &= "        UCC.OWNER                 as FK_TABLE_SCHEMA, "
                            SqlQuery &= "        UCC.TABLE_NAME            as FK_TABLE_NAME, "
                            SqlQuery &= "        UCC.CONSTRAINT_NAME        as FK_CONSTRAINT_NAME, "
                            SqlQuery &= "        UC.CONSTRAINT_TYPE         as FK_TYPE, "
                            SqlQuery &= "        UCC.COLUMN_NAME            as FK_COLUMN_NAME, "
                            SqlQuery &= "        UCC.POSITION            as FK_ORDINAL_POSITION, "
                            SqlQuery &= "        UC2.OWNER                as UQ_TABLE_SCHEMA, "
                            SqlQuery &= "        UC2.TABLE_NAME             as UQ_TABLE_NAME, "
                            SqlQuery &= "        UC2.CONSTRAINT_NAME     as UQ_CONSTRAINT_NAME, "
                            SqlQuery &= "        UC2.CONSTRAINT_TYPE     as UQ_TYPE "
                            SqlQuery &= "    FROM ALL_CONS_COLUMNS UCC, ALL_CONSTRAINTS UC, ALL_CONSTRAINTS UC2 "
                            SqlQuery &= "    WHERE "
                            SqlQuery &= "    (UCC.CONSTRAINT_NAME = UC.CONSTRAINT_NAME AND UC.R_CONSTRAINT_NAME = UC2.CONSTRAINT_NAME and UC.CONSTRAINT_TYPE = 'R')) b "
                            SqlQuery &= "WHERE (a.CONSTRAINT_NAME = b.UQ_CONSTRAINT_NAME AND a.POSITION = b.FK_ORDINAL_POSITION) "
                            SqlQuery &= "AND (UPPER(b.FK_TABLE_NAME) IN (" & WhereClause & ")) "
                            SqlQuery &= "ORDER BY FK_TABLE_NAME, FK_ORDINAL_POSITION"

                    End Select


                    If SqlQuery <> "" Then

                        DbCommand1.CommandText = SqlQuery
                        DbReader = DbCommand1.ExecuteReader

                        If DbReader IsNot Nothing Then
                            ' Load reads every row into RtrnData, so the reader can be closed
                            ' afterwards without losing data.
                            RtrnData.Load(DbReader)
                        End If

                    End If

                End If

            End If

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

        Catch ex As Exception

            Throw ex

        Finally

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

        End Try

        Return RtrnData

    End Function

#End Region

#End Region

#Region " Properties "

#Region " Get Factory Identifier "

    ''' <summary>
    ''' Maps the connection type to its DbProviderFactories invariant name; an unlisted type returns
    ''' "", which GetFactory rejects. RunQuery, both RunNonQuery overloads and
    ''' RunNonQueryInTransaction repeat the same mapping inline, so a new connection type must be
    ''' added in each of these places.
    ''' </summary>
    Private Function GetFactoryIdentifier() As String

        Dim Identifier As String = ""

        Select Case m_ConnectionType

            Case ConnectionTypes.MsSql
                Identifier = "System.Data.SqlClient"

            Case ConnectionTypes.Odbc
                Identifier = "System.Data.Odbc"

            Case ConnectionTypes.Oledb
                Identifier = "System.Data.OleDb"

            Case ConnectionTypes.Oracle
                Identifier = "System.Data.OracleClient"

            Case ConnectionTypes.SqlLite
                Identifier = "System.Data.SQLite"

            Case ConnectionTypes.Teradata
                Identifier = "Teradata.Client.Provider"

            Case ConnectionTypes.PostgreSQL
                Identifier = "Npgsql"

            Case ConnectionTypes.MySQL
                Identifier = "MySql.Data.MySqlClient"

            Case ConnectionTypes.DB2
                Identifier = "IBM.Data.DB2"


        End Select

        Return Identifier

    End Function
#End Region

#Region " Databases "

    ''' <summary>
    ''' Nothing until Connect has run. Afterwards it returns the list Connect built; ArrayList is a
    ''' reference type, so the caller gets that same object.
    ''' </summary>
    Public ReadOnly Property Databases() As ArrayList
        Get
            Return m_Databases
        End Get
    End Property

#End Region

#Region " Available MetaData "

    ''' <summary>
    ''' The cached MetaDataCollections table from Connect, or Nothing before it. It lets callers see
    ''' which collections and restriction counts the provider offers.
    ''' </summary>
    Public ReadOnly Property AvailableMetaData() As DataTable
        Get
            Return m_AvailableMetaData
        End Get
    End Property


#End Region

#Region " Run Query "

    ''' <summary>
    ''' Opens its own connection from ConnObj.Clone, loads the whole result, and closes the
    ''' connection again. m_Connection and m_Factory are not touched. The method never
    ''' throws: on any failure it returns Nothing and puts the exception message in Errors, which
    ''' stays Nothing on success. iTimeout is in seconds, and 0 waits without limit.
    ''' </summary>
    Public Function RunQuery(ByVal ConnObj As ConnectionObject, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As DataTable

        'Closing the connection properly is a pain, so here's one that will not open an existing connection, or close it.. in other words.. we will have to
        'open and close it here.

        Dim ConnObjNew As ConnectionObject = Nothing
        Dim DbCommand1 As DbCommand = Nothing
        Dim MyConn As DbConnection = Nothing
        Dim DbReader As DbDataReader = Nothing
        Dim Temp As String = ""
        Dim RtrnDataTable As DataTable = Nothing
        Dim FactoryIdentifier As String = ""

        Errors = Nothing

        Try

            ' The factory name comes from the clone's ConnectionType, using the same values as
            ' GetFactoryIdentifier. An unlisted type leaves "", GetFactory throws, and the catch
            ' reports the message through Errors.
            ConnObjNew = ConnObj.Clone

            Select Case ConnObjNew.ConnectionType

                Case ConnectionTypes.MsSql
                    FactoryIdentifier = "System.Data.SqlClient"

                Case ConnectionTypes.Odbc
                    FactoryIdentifier = "System.Data.Odbc"

                Case ConnectionTypes.Oledb
                    FactoryIdentifier = "System.Data.OleDb"

                Case ConnectionTypes.Oracle
                    FactoryIdentifier = "System.Data.OracleClient"

                Case ConnectionTypes.PostgreSQL
                    FactoryIdentifier = "Npgsql"

                Case ConnectionTypes.SqlLite
                    FactoryIdentifier = "System.Data.SQLite"

                Case ConnectionTypes.Teradata
                    FactoryIdentifier = "Teradata.Client.Provider"


                Case ConnectionTypes.MySQL
                    FactoryIdentifier = "MySql.Data.MySqlClient"

                Case ConnectionTypes.DB2
                    FactoryIdentifier = "IBM.Data.DB2"

            End Select

            MyConn = DbProviderFactories.GetFactory(FactoryIdentifier).CreateConnection
            ' The connect text comes from BuildConnectString on the clone. This connection is
            ' private to the call and is closed in the Finally whether or not the query succeeds.
            MyConn.ConnectionString = ConnObjNew.BuildConnectString
            MyConn.Open()

            If MyConn IsNot Nothing Then

                DbCommand1 = MyConn.CreateCommand

                If DbCommand1 IsNot Nothing Then

                    DbCommand1.CommandText = SqlQuery
                    DbCommand1.CommandTimeout = iTimeout

                    DbReader = DbCommand1.ExecuteReader

                    RtrnDataTable = New DataTable

                    ' Load reads all rows before the Finally closes the connection, so the
                    ' returned table stays usable after the connection is gone.
                    RtrnDataTable.Load(DbReader)

                End If

            End If

        Catch ex As Exception

            ' The catch releases everything at once and sets each variable to Nothing, so the
            ' Finally's checks skip objects already released. Dispose is wrapped in its own Try so
            ' that a failing Dispose does not escape the method.
            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

            If MyConn IsNot Nothing Then
                MyConn.Close()
                Try
                    MyConn.Dispose()
                Catch ex1 As Exception
                End Try
            End If

            MyConn = Nothing
            ' Any rows already loaded are discarded, so a failure yields Nothing together with the
            ' exception message.
            RtrnDataTable = Nothing
            Errors = ex.Message

        Finally
            ' this is the real close here.

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If DbReader IsNot Nothing Then
                DbReader.Close()
            End If
            DbReader = Nothing

            If MyConn IsNot Nothing Then
                MyConn.Close()
                Try
                    MyConn.Dispose()
                Catch ex1 As Exception
                End Try
            End If

            MyConn = Nothing

        End Try

        Return RtrnDataTable

    End Function


    ''' <summary>
    ''' Uses the same private-connection pattern as RunQuery, but runs ExecuteNonQuery and returns
    ''' its count. The result is -1 on failure, and ExecuteNonQuery itself also returns -1 for
    ''' statements that report no affected rows, so callers should test Errors rather than the
    ''' count.
    ''' </summary>
    Public Function RunNonQuery(ByVal ConnObj As ConnectionObject, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As Integer

        'Closing the connection properly is a pain, so here's one that will not open an existing connection, or close it.. in other words.. we will have to
        'open and close it here.

        Dim ConnObjNew As ConnectionObject = Nothing
        Dim DbCommand1 As DbCommand = Nothing
        Dim MyConn As DbConnection = Nothing
        Dim Temp As String = ""
        Dim RtrnCount As Integer = -1
        Dim FactoryIdentifier As String = ""

        Errors = Nothing

        Try

            ConnObjNew = ConnObj.Clone

            Select Case ConnObjNew.ConnectionType

                Case ConnectionTypes.MsSql
                    FactoryIdentifier = "System.Data.SqlClient"

                Case ConnectionTypes.Odbc
                    FactoryIdentifier = "System.Data.Odbc"

                Case ConnectionTypes.Oledb
                    FactoryIdentifier = "System.Data.OleDb"

                Case ConnectionTypes.Oracle
                    FactoryIdentifier = "System.Data.OracleClient"

                Case ConnectionTypes.SqlLite
                    FactoryIdentifier = "System.Data.SQLite"

                Case ConnectionTypes.Teradata
                    FactoryIdentifier = "Teradata.Client.Provider"

                Case ConnectionTypes.PostgreSQL
                    FactoryIdentifier = "Npgsql"

                Case ConnectionTypes.MySQL
                    FactoryIdentifier = "MySql.Data.MySqlClient"

                Case ConnectionTypes.DB2
                    FactoryIdentifier = "IBM.Data.DB2"

            End Select

            MyConn = DbProviderFactories.GetFactory(FactoryIdentifier).CreateConnection
            MyConn.ConnectionString = ConnObjNew.BuildConnectString
            MyConn.Open()

            If MyConn IsNot Nothing Then

                DbCommand1 = MyConn.CreateCommand

                If DbCommand1 IsNot Nothing Then

                    DbCommand1.CommandText = SqlQuery
                    DbCommand1.CommandTimeout = iTimeout

                    RtrnCount = DbCommand1.ExecuteNonQuery()

                End If

            End If

        Catch ex As Exception

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If MyConn IsNot Nothing Then
                MyConn.Close()
                Try
                    MyConn.Dispose()
                Catch ex1 As Exception
                End Try
            End If

            MyConn = Nothing
            Errors = ex.Message

        Finally
            ' this is the real close here.

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If MyConn IsNot Nothing Then
                MyConn.Close()
                Try
                    MyConn.Dispose()
                Catch ex1 As Exception
                End Try
            End If

            MyConn = Nothing

        End Try

        Return RtrnCount

    End Function


    ''' <summary>
    ''' Runs on the caller's connection, which must already be open. The method never opens or
    ''' closes it and disposes only its own command. A Nothing connection returns -1 with Errors
    ''' still Nothing.
    ''' </summary>
    Public Function RunNonQuery(ByVal DbConn As DbConnection, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As Integer

        Dim DbCommand1 As DbCommand = Nothing
        Dim Temp As String = ""
        Dim RtrnCount As Integer = -1

        Errors = Nothing

        Try

            If DbConn IsNot Nothing Then

                DbCommand1 = DbConn.CreateCommand

                If DbCommand1 IsNot Nothing Then

                    DbCommand1.CommandText = SqlQuery
                    DbCommand1.CommandTimeout = iTimeout

                    RtrnCount = DbCommand1.ExecuteNonQuery()

                End If

            End If

        Catch ex As Exception

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            Errors = ex.Message

        Finally
            ' this is the real close here.

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

        End Try

        Return RtrnCount

    End Function

    ''' <summary>
    ''' Wraps the statement in a transaction on a private connection. Commit runs only after
    ''' ExecuteNonQuery succeeds. If either throws, the catch closes and disposes the connection
    ''' without calling Commit, and Errors carries the message with a count of -1.
    ''' </summary>
    Public Function RunNonQueryInTransaction(ByVal ConnObj As ConnectionObject, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As Integer

        Dim ConnObjNew As ConnectionObject = Nothing
        Dim DbCommand1 As DbCommand = Nothing
        Dim MyConn As DbConnection = Nothing
        Dim Temp As String = ""
        Dim RtrnCount As Integer = -1
        Dim FactoryIdentifier As String = ""
        Dim DbTxn As DbTransaction = Nothing

        Errors = Nothing

        Try

            ConnObjNew = ConnObj.Clone

            Select Case ConnObjNew.ConnectionType

                Case ConnectionTypes.MsSql
                    FactoryIdentifier = "System.Data.SqlClient"

                Case ConnectionTypes.Odbc
                    FactoryIdentifier = "System.Data.Odbc"

                Case ConnectionTypes.Oledb
                    FactoryIdentifier = "System.Data.OleDb"

                Case ConnectionTypes.Oracle
                    FactoryIdentifier = "System.Data.OracleClient"

                Case ConnectionTypes.SqlLite
                    FactoryIdentifier = "System.Data.SQLite"

                Case ConnectionTypes.Teradata
                    FactoryIdentifier = "Teradata.Client.Provider"

                Case ConnectionTypes.PostgreSQL
                    FactoryIdentifier = "Npgsql"

                Case ConnectionTypes.MySQL
                    FactoryIdentifier = "MySql.Data.MySqlClient"

                Case ConnectionTypes.DB2
                    FactoryIdentifier = "IBM.Data.DB2"

            End Select

            MyConn = DbProviderFactories.GetFactory(FactoryIdentifier).CreateConnection
            MyConn.ConnectionString = ConnObjNew.BuildConnectString
            MyConn.Open()

            If MyConn IsNot Nothing Then

                DbCommand1 = MyConn.CreateCommand

                If DbCommand1 IsNot Nothing Then

                    DbTxn = MyConn.BeginTransaction
                    ' The command is enlisted explicitly because ADO.NET commands do not pick up
                    ' the connection's transaction by themselves.
                    DbCommand1.Transaction = DbTxn
                    DbCommand1.CommandText = SqlQuery
                    DbCommand1.CommandTimeout = iTimeout

                    RtrnCount = DbCommand1.ExecuteNonQuery()
                    DbTxn.Commit()

                End If

            End If

        Catch ex As Exception

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If MyConn IsNot Nothing Then
                MyConn.Close()
                Try
                    MyConn.Dispose()
                Catch ex1 As Exception
                End Try
            End If

            MyConn = Nothing
            Errors = ex.Message

        Finally
            ' this is the real close here.

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If MyConn IsNot Nothing Then
                MyConn.Close()
                Try
                    MyConn.Dispose()
                Catch ex1 As Exception
                End Try
            End If

            MyConn = Nothing

        End Try

        Return RtrnCount

    End Function

    ''' <summary>
    ''' Transactional variant on the caller's connection, which must be open. If BeginTransaction
    ''' refuses, for example because the connection already has a transaction, the exception is
    ''' caught and reported through Errors. A Nothing connection returns -1 with Errors still
    ''' Nothing.
    ''' </summary>
    Public Function RunNonQueryInTransaction(ByVal DBConn As DbConnection, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As Integer

        Dim DbCommand1 As DbCommand = Nothing
        Dim Temp As String = ""
        Dim RtrnCount As Integer = -1
        Dim DbTxn As DbTransaction = Nothing

        Errors = Nothing

        Try

            If DBConn IsNot Nothing Then

                DbCommand1 = DBConn.CreateCommand

                If DbCommand1 IsNot Nothing Then

                    ' The transaction lives on the caller's connection, which this method never
                    ' closes. If ExecuteNonQuery or Commit fails, the transaction is rolled back
                    ' here, so the caller's connection is not left with a pending transaction.
                    DbTxn = DBConn.BeginTransaction
                    DbCommand1.Transaction = DbTxn
                    DbCommand1.CommandText = SqlQuery
                    DbCommand1.CommandTimeout = iTimeout

                    RtrnCount = DbCommand1.ExecuteNonQuery()
                    DbTxn.Commit()

                End If

            End If

        Catch ex As Exception

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            If DbTxn IsNot Nothing Then
                Try
                    DbTxn.Rollback()
                Catch ex1 As Exception
                End Try
            End If

            Errors = ex.Message

        Finally
            ' this is the real close here.

            If DbCommand1 IsNot Nothing Then
                DbCommand1.Dispose()
            End If
            DbCommand1 = Nothing

            ' The transaction is disposed whether it was committed or rolled back; the connection
            ' itself stays open for the caller.
            If DbTxn IsNot Nothing Then
                DbTxn.Dispose()
            End If
            DbTxn = Nothing

        End Try

        Return RtrnCount

    End Function

#End Region

#Region " Get Message Data Table "

    ''' <summary>
    ''' Wraps a single message in a one-row DataTable with one String column named Message, giving
    ''' it the same shape as a query result table.
    ''' </summary>
    Public Function GetMessageDataTable(ByVal sMsg As String) As DataTable

        Dim MessageColumn As DataColumn
        Dim MessageRow As DataRow
        Dim MessageTable As New DataTable

        ' Create new DataTable object 
        MessageTable = New DataTable

        MessageColumn = New DataColumn("Message")
        MessageColumn.DataType = GetType(String)
        MessageTable.Columns.Add(MessageColumn)

        MessageRow = MessageTable.NewRow
        MessageRow("Message") = sMsg
        MessageTable.Rows.Add(MessageRow)

        Return MessageTable

    End Function

#End Region

#End Region

End Class
