Imports System.Data.Common
Imports System.Text
Imports BrasaZa.DatabaseClasses

''' <summary>
''' Loads one table (whole, one group of it, or a custom SQL result) for GenericTableDataEditor and
''' writes the grid's changes back: deleted rows by their original key (the PK__ columns), changed
''' rows with UPDATE, added rows with INSERT after defaults and sequence numbers are filled in. The
''' group functions work on the rows whose GroupByField holds one value. Values go to the database as
''' parameters on a direct connection; in web-service mode only the reads of Database run.
''' </summary>
Public Class GenericTableEditorFunctions

    Public Event UpdateProgress(ByVal msg As String, ByVal pct As Integer)

    Private m_ConnObject As ConnectionObject
    Private m_ConnectString As String
    Private m_ConnectionType As ConnectionTypes
    Private m_RowsPerTransaction As Integer
    Private m_TableName As String
    Private m_KeyFields As ArrayList
    Private m_GroupByField As String
    Private m_IdentityColumn As String
    Private m_ConnectionMode As DatabaseConnectionTypeWrapper.ConnectionModes
    Private m_WebServiceURL As String
    Private m_Database As DatabaseConnectionTypeWrapper
    Private m_DBI As DatabaseClasses.DBInstance
    Private m_Conn As DbConnection
    Private m_Fields As FileStructureCollection
    Private m_IgnoreDatabaseFields As New ArrayList
    Private m_CrossRef As New DataTableColumnCrossReferenceCollection
    Private m_DateFormat As String

    Public Property Trace As Boolean
    Public Property UserName As String = ""
    Public Property UserId As Integer
    Public Property UseSQLToLoad As Boolean
    Public Property CustomSQL As String = ""
    Public Property TimeoutSeconds As Integer = 600

    Public Sub New(ByVal ConnObject As ConnectionObject, ByVal RowsPerTransaction As Integer, ByVal TableName As String, ByVal KeyFields As ArrayList, _
                   Optional ByVal GroupByField As String = "", Optional ByVal IdentityColumn As String = "", _
                   Optional ByVal ConnectionMode As DatabaseConnectionTypeWrapper.ConnectionModes = DatabaseConnectionTypeWrapper.ConnectionModes.DatabaseDirect, _
                   Optional ByVal WebServiceURL As String = "")
        Me.New(ConnObject.BuildConnectString, ConnObject.ConnectionType, RowsPerTransaction, TableName, KeyFields, GroupByField, IdentityColumn, ConnectionMode, WebServiceURL)
        m_ConnObject = ConnObject
    End Sub

    Public Sub New(ByVal ConnectString As String, ByVal ConnectionType As ConnectionTypes, ByVal DBDateFormat As String, ByVal RowsPerTransaction As Integer, _
                   ByVal TableName As String, ByVal KeyFields As ArrayList, ByVal GroupByField As String, ByVal IdentityColumn As String)
        Me.New(ConnectString, ConnectionType, RowsPerTransaction, TableName, KeyFields, GroupByField, IdentityColumn, DatabaseConnectionTypeWrapper.ConnectionModes.DatabaseDirect, "")
    End Sub

    Private Sub New(ByVal ConnectString As String, ByVal ConnectionType As ConnectionTypes, ByVal RowsPerTransaction As Integer, ByVal TableName As String, _
                    ByVal KeyFields As ArrayList, ByVal GroupByField As String, ByVal IdentityColumn As String, _
                    ByVal ConnectionMode As DatabaseConnectionTypeWrapper.ConnectionModes, ByVal WebServiceURL As String)
        m_ConnectString = ConnectString
        m_ConnectionType = ConnectionType
        m_RowsPerTransaction = RowsPerTransaction
        m_TableName = If(TableName, "")
        m_KeyFields = If(KeyFields, New ArrayList)
        m_GroupByField = If(GroupByField, "")
        m_IdentityColumn = If(IdentityColumn, "")
        m_ConnectionMode = ConnectionMode
        m_WebServiceURL = If(WebServiceURL, "")
    End Sub

#Region " Properties "

    Public ReadOnly Property Database() As DatabaseConnectionTypeWrapper
        Get
            Return m_Database
        End Get
    End Property

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return m_Database IsNot Nothing AndAlso m_Database.IsConnected
        End Get
    End Property

    ''' <summary>The table's columns as the database reports them, read by Connect.</summary>
    Public ReadOnly Property Fields() As FileStructureCollection
        Get
            Return m_Fields
        End Get
    End Property

    ''' <summary>Database columns Save leaves alone.</summary>
    Public Property IgnoreDatabaseFields() As ArrayList
        Get
            Return m_IgnoreDatabaseFields
        End Get
        Set(ByVal value As ArrayList)
            m_IgnoreDatabaseFields = If(value, New ArrayList)
        End Set
    End Property

    ''' <summary>Grid columns whose database column has another name.</summary>
    Public Property DataTableColumnCrossRef() As DataTableColumnCrossReferenceCollection
        Get
            Return m_CrossRef
        End Get
        Set(ByVal value As DataTableColumnCrossReferenceCollection)
            m_CrossRef = If(value, New DataTableColumnCrossReferenceCollection)
        End Set
    End Property

#End Region

#Region " Connect / Cleanup "

    Public Sub Connect()
        If m_ConnObject IsNot Nothing Then
            m_Database = New DatabaseConnectionTypeWrapper(m_ConnectionMode, m_ConnObject, m_RowsPerTransaction, TimeoutSeconds, m_WebServiceURL)
        Else
            m_Database = New DatabaseConnectionTypeWrapper(m_ConnectionMode, m_ConnectString, m_ConnectionType, m_RowsPerTransaction, TimeoutSeconds, m_WebServiceURL)
        End If
        m_Database.Connect(True)
        If m_ConnectionMode = DatabaseConnectionTypeWrapper.ConnectionModes.DatabaseDirect AndAlso m_Database.IsConnected Then
            m_DBI = New DatabaseClasses.DBInstance(m_ConnectString, m_ConnectionType)
            m_Conn = m_DBI.Connect()
        End If
        If m_TableName.Trim <> "" AndAlso m_Database.IsConnected Then
            Dim errs As String = ""
            m_Fields = m_Database.GetTableSchema(m_TableName, False, errs)
        End If
    End Sub

    Public Sub Cleanup()
        If m_DBI IsNot Nothing Then m_DBI.Close()
        m_DBI = Nothing
        m_Conn = Nothing
        If m_Database IsNot Nothing Then m_Database.CleanUp()
        m_Database = Nothing
    End Sub

#End Region

#Region " Loading "

    ''' <summary>Runs the SQL as it is given.</summary>
    Public Function LoadSQLData(ByVal SQL As String) As DataTable
        Return AddKeyColumns(RunSelect(SQL, Nothing))
    End Function

    Public Function LoadData(ByVal WhereClause As String) As DataTable
        Return AddKeyColumns(RunSelect("SELECT * FROM " & m_TableName & WhereSQL(WhereClause, False), Nothing))
    End Function

    ''' <summary>The rows whose columns hold the given values; the values go as parameters.</summary>
    Public Function LoadData(ByVal Columns() As String, ByVal Values() As Object) As DataTable
        Dim terms As New List(Of String)
        For i As Integer = 0 To Columns.Length - 1
            terms.Add(Columns(i) & " = " & ParamName(i))
        Next
        Return AddKeyColumns(RunSelect("SELECT * FROM " & m_TableName & WhereSQL(String.Join(" AND ", terms), False), Values))
    End Function

    Public Function LoadGroupData(ByVal GroupName As String, ByVal WhereClause As String) As DataTable
        Return AddKeyColumns(RunSelect("SELECT * FROM " & m_TableName & " WHERE " & m_GroupByField & " = " & ParamName(0) & WhereSQL(WhereClause, True), New Object() {GroupName}))
    End Function

    ''' <summary>The distinct values of the group field, sorted.</summary>
    Public Function GetUniqueGroupList(ByVal WhereClause As String) As ArrayList
        Dim list As New ArrayList
        Dim dt As DataTable = RunSelect("SELECT DISTINCT " & m_GroupByField & " FROM " & m_TableName & WhereSQL(WhereClause, False) & " ORDER BY " & m_GroupByField, Nothing)
        If dt IsNot Nothing Then
            For Each r As DataRow In dt.Rows
                If Not IsDBNull(r(0)) Then list.Add(r(0).ToString)
            Next
        End If
        Return list
    End Function

    Public Function DoesGroupExist(ByVal GroupName As String, ByVal WhereClause As String) As Boolean
        Dim dt As DataTable = RunSelect("SELECT COUNT(*) FROM " & m_TableName & " WHERE " & m_GroupByField & " = " & ParamName(0) & WhereSQL(WhereClause, True), New Object() {GroupName})
        Return dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso CLng(dt.Rows(0)(0)) > 0
    End Function

    ''' <summary>
    ''' Each key column gets a hidden PK__ copy holding the value the row was read with, so a row
    ''' whose key is edited is still found by Save.
    ''' </summary>
    Private Function AddKeyColumns(ByVal dt As DataTable) As DataTable
        If dt Is Nothing Then Return Nothing
        For Each key As String In m_KeyFields
            If dt.Columns.Contains(key) AndAlso Not dt.Columns.Contains("PK__" & key) Then
                dt.Columns.Add("PK__" & key, dt.Columns(key).DataType)
                For Each r As DataRow In dt.Rows
                    r("PK__" & key) = r(key)
                Next
            End If
        Next
        dt.AcceptChanges()
        Return dt
    End Function

#End Region

#Region " Groups "

    ''' <summary>Adds one row that holds the group value and the default values.</summary>
    Public Sub CreateNewGroup(ByVal GroupName As String, ByVal DefaultValues As GridFieldDefaultValueCollection, ByVal DateFormat As String)
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        If DefaultValues IsNot Nothing Then
            For Each dv As GridFieldDefaultValue In DefaultValues
                values(dv.FieldName) = dv.DefaultValue
            Next
        End If
        values(m_GroupByField) = GroupName
        ExecuteInTransaction(Sub(tx) Insert(values, tx))
    End Sub

    ''' <summary>Copies every row of one group into another group.</summary>
    Public Sub DuplicateGroupRecords(ByVal FromGroup As String, ByVal ToGroup As String)
        Dim dt As DataTable = RunSelect("SELECT * FROM " & m_TableName & " WHERE " & m_GroupByField & " = " & ParamName(0), New Object() {FromGroup})
        If dt Is Nothing Then Exit Sub
        ExecuteInTransaction(Sub(tx)
                                 For Each r As DataRow In dt.Rows
                                     Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                                     For Each c As DataColumn In dt.Columns
                                         If String.Compare(c.ColumnName, m_IdentityColumn, True) <> 0 Then values(c.ColumnName) = r(c)
                                     Next
                                     values(m_GroupByField) = ToGroup
                                     Insert(values, tx)
                                 Next
                             End Sub)
    End Sub

    Public Sub DeleteGroupRecords(ByVal GroupName As String, ByVal WhereClause As String)
        ExecuteInTransaction(Sub(tx) Execute("DELETE FROM " & m_TableName & " WHERE " & m_GroupByField & " = " & ParamName(0) & WhereSQL(WhereClause, True), New Object() {GroupName}, tx))
    End Sub

#End Region

#Region " Save "

    ''' <summary>
    ''' Writes the table's pending changes in one transaction and returns the log; a log starting
    ''' with "ERROR" means nothing was written. The dates go to the database as date values; SQLite,
    ''' which keeps them as text, gets them in DateFormat, the form the rest of the program writes them in.
    ''' </summary>
    Public Function Save(ByVal dt As DataTable, ByVal DateFormat As String, _
                         Optional ByVal DefaultValues As GridFieldDefaultValueCollection = Nothing, _
                         Optional ByVal Sequences As GridFieldSequenceCodeCollection = Nothing) As String
        Dim log As New StringBuilder
        Dim deleted, updated, inserted As Integer
        If dt Is Nothing Then Return "OK"
        Dim changes As DataTable = dt.GetChanges()
        If changes Is Nothing Then Return "OK"
        m_DateFormat = DateFormat
        Try
            Dim total As Integer = changes.Rows.Count
            Dim done As Integer = 0
            ' Defaults and sequence numbers are filled before the transaction: the sequence table
            ' is written on its own connection, which the transaction's lock would keep waiting.
            Dim added As New Dictionary(Of DataRow, Dictionary(Of String, Object))
            For Each r As DataRow In changes.Rows
                If r.RowState = DataRowState.Added Then
                    added(r) = RowValues(r)
                    FillDefaults(added(r), DefaultValues, Sequences)
                End If
            Next
            ExecuteInTransaction(Sub(tx)
                                     For Each r As DataRow In changes.Rows
                                         Select Case r.RowState
                                             Case DataRowState.Deleted
                                                 Execute("DELETE FROM " & m_TableName & KeyWhere(0), KeyValues(r), tx)
                                                 deleted += 1
                                             Case DataRowState.Modified
                                                 Dim values As Dictionary(Of String, Object) = RowValues(r)
                                                 Dim sets As New List(Of String)
                                                 Dim prms As New List(Of Object)
                                                 For Each kv As KeyValuePair(Of String, Object) In values
                                                     sets.Add(kv.Key & " = " & ParamName(prms.Count))
                                                     prms.Add(kv.Value)
                                                 Next
                                                 Dim where As String = KeyWhere(prms.Count)
                                                 prms.AddRange(KeyValues(r))
                                                 Execute("UPDATE " & m_TableName & " SET " & String.Join(", ", sets.ToArray) & where, prms.ToArray, tx)
                                                 updated += 1
                                             Case DataRowState.Added
                                                 Insert(added(r), tx)
                                                 inserted += 1
                                         End Select
                                         done += 1
                                         RaiseEvent UpdateProgress("Saving " & done & " of " & total, CInt(done * 100 / total))
                                     Next
                                 End Sub)
            log.AppendLine("OK")
            log.AppendLine("Deleted: " & deleted & ", Updated: " & updated & ", Inserted: " & inserted)
        Catch ex As Exception
            log.Length = 0
            log.AppendLine("ERROR: " & ex.Message)
        Finally
            RaiseEvent UpdateProgress("", 0)
        End Try
        Return log.ToString
    End Function

    ''' <summary>The row's values by database column: PK__ copies, ignored fields and the identity column left out.</summary>
    Private Function RowValues(ByVal r As DataRow) As Dictionary(Of String, Object)
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each c As DataColumn In r.Table.Columns
            If c.ColumnName.StartsWith("PK__") Then Continue For
            Dim dbName As String = DatabaseColumnName(c.ColumnName)
            If String.Compare(dbName, m_IdentityColumn, True) = 0 Then Continue For
            If IsIgnored(dbName) Then Continue For
            If m_Fields IsNot Nothing AndAlso m_Fields.Count > 0 AndAlso Not HasField(dbName) Then Continue For
            values(dbName) = r(c)
        Next
        Return values
    End Function

    ''' <summary>Empty fields of a new row take their default; sequence fields with no or a temporary negative value take the next number.</summary>
    Private Sub FillDefaults(ByVal values As Dictionary(Of String, Object), ByVal DefaultValues As GridFieldDefaultValueCollection, ByVal Sequences As GridFieldSequenceCodeCollection)
        If DefaultValues IsNot Nothing Then
            For Each dv As GridFieldDefaultValue In DefaultValues
                If Not values.ContainsKey(dv.FieldName) OrElse IsDBNull(values(dv.FieldName)) OrElse values(dv.FieldName) Is Nothing Then values(dv.FieldName) = dv.DefaultValue
            Next
        End If
        If Sequences IsNot Nothing Then
            For Each sc As GridFieldSequenceCode In Sequences
                Dim v As Object = Nothing
                values.TryGetValue(sc.FieldName, v)
                If v Is Nothing OrElse IsDBNull(v) OrElse (IsNumeric(v) AndAlso CDbl(v) < 0) Then
                    Dim seq As New SequenceGeneratorDB(m_ConnObject, sc.SequenceCode)
                    Try
                        seq.Connect()
                        values(sc.FieldName) = seq.NextVal(1)
                    Finally
                        seq.Cleanup()
                    End Try
                End If
            Next
        End If
    End Sub

    Private Sub Insert(ByVal values As Dictionary(Of String, Object), ByVal tx As DbTransaction)
        Dim names As New List(Of String)
        Dim marks As New List(Of String)
        Dim prms As New List(Of Object)
        For Each kv As KeyValuePair(Of String, Object) In values
            names.Add(kv.Key)
            marks.Add(ParamName(prms.Count))
            prms.Add(kv.Value)
        Next
        Execute("INSERT INTO " & m_TableName & " (" & String.Join(", ", names.ToArray) & ") VALUES (" & String.Join(", ", marks.ToArray) & ")", prms.ToArray, tx)
    End Sub

    Private Function KeyWhere(ByVal firstParam As Integer) As String
        Dim parts As New List(Of String)
        For Each key As String In m_KeyFields
            parts.Add(key & " = " & ParamName(firstParam + parts.Count))
        Next
        If parts.Count = 0 Then Throw New Exception("No key fields are set for " & m_TableName)
        Return " WHERE " & String.Join(" AND ", parts.ToArray)
    End Function

    ''' <summary>The key a row was read with: its PK__ copy where there is one, else the key column itself.</summary>
    Private Function KeyValues(ByVal r As DataRow) As Object()
        Dim vals As New List(Of Object)
        ' A deleted row holds only its original values.
        Dim version As DataRowVersion = If(r.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)
        For Each key As String In m_KeyFields
            If r.Table.Columns.Contains("PK__" & key) AndAlso Not IsDBNull(r("PK__" & key, version)) Then
                vals.Add(r("PK__" & key, version))
            Else
                vals.Add(r(GridColumnName(key), version))
            End If
        Next
        Return vals.ToArray
    End Function

    Private Function DatabaseColumnName(ByVal GridColumn As String) As String
        For Each cr As DataTableColumnCrossReference In m_CrossRef
            If String.Compare(cr.DataTableColumnName, GridColumn, True) = 0 Then Return cr.DatabaseColumnName
        Next
        Return GridColumn
    End Function

    Private Function GridColumnName(ByVal DatabaseColumn As String) As String
        For Each cr As DataTableColumnCrossReference In m_CrossRef
            If String.Compare(cr.DatabaseColumnName, DatabaseColumn, True) = 0 Then Return cr.DataTableColumnName
        Next
        Return DatabaseColumn
    End Function

    Private Function IsIgnored(ByVal ColumnName As String) As Boolean
        For Each s As String In m_IgnoreDatabaseFields
            If String.Compare(s, ColumnName, True) = 0 Then Return True
        Next
        Return False
    End Function

    Private Function HasField(ByVal ColumnName As String) As Boolean
        For Each fs As FileStructure In m_Fields
            If String.Compare(fs.SimpleColumnName, ColumnName, True) = 0 OrElse String.Compare(fs.ActualColumnName, ColumnName, True) = 0 Then Return True
        Next
        Return False
    End Function

#End Region

#Region " Commands "

    Private Function WhereSQL(ByVal WhereClause As String, ByVal HasWhere As Boolean) As String
        If WhereClause Is Nothing OrElse WhereClause.Trim = "" Then Return ""
        Return If(HasWhere, " AND (", " WHERE (") & WhereClause & ")"
    End Function

    ''' <summary>The placeholder of the n-th parameter in the provider's own style.</summary>
    Private Function ParamName(ByVal n As Integer) As String
        Select Case m_ConnectionType
            Case ConnectionTypes.Odbc, ConnectionTypes.Oledb, ConnectionTypes.Excel, ConnectionTypes.Access
                Return "?"
            Case ConnectionTypes.Oracle
                Return ":p" & n
            Case Else
                Return "@p" & n
        End Select
    End Function

    Private Function MakeCommand(ByVal sql As String, ByVal prms() As Object, ByVal tx As DbTransaction) As DbCommand
        If m_Conn Is Nothing Then Throw New Exception("The table editor writes only on a direct database connection.")
        Dim cmd As DbCommand = m_Conn.CreateCommand()
        cmd.CommandText = sql
        cmd.CommandTimeout = TimeoutSeconds
        cmd.Transaction = tx
        If prms IsNot Nothing Then
            For i As Integer = 0 To prms.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = ParamName(i).TrimStart("?"c)
                Dim v As Object = If(prms(i), DBNull.Value)
                If m_ConnectionType = ConnectionTypes.SqlLite AndAlso TypeOf v Is Date AndAlso Not String.IsNullOrEmpty(m_DateFormat) Then v = Format(CDate(v), m_DateFormat)
                p.Value = v
                cmd.Parameters.Add(p)
            Next
        End If
        If Trace Then Globals.TraceLog("GenericTableEditor.log", sql)
        Return cmd
    End Function

    Private Function RunSelect(ByVal sql As String, ByVal prms() As Object) As DataTable
        If m_Conn Is Nothing Then
            Dim errs As String = ""
            If prms IsNot Nothing Then Throw New Exception("The table editor reads a group only on a direct database connection.")
            Dim t As DataTable = m_Database.RunQuery(sql, True, errs)
            If errs IsNot Nothing AndAlso errs.Trim <> "" Then Throw New Exception(errs)
            Return t
        End If
        Using cmd As DbCommand = MakeCommand(sql, prms, Nothing)
            Using rdr As DbDataReader = cmd.ExecuteReader()
                Dim dt As New DataTable(m_TableName)
                dt.Load(rdr)
                Return dt
            End Using
        End Using
    End Function

    Private Sub Execute(ByVal sql As String, ByVal prms() As Object, ByVal tx As DbTransaction)
        Using cmd As DbCommand = MakeCommand(sql, prms, tx)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub ExecuteInTransaction(ByVal work As Action(Of DbTransaction))
        If m_Conn Is Nothing Then Throw New Exception("The table editor writes only on a direct database connection.")
        Dim tx As DbTransaction = m_Conn.BeginTransaction()
        Try
            work(tx)
            tx.Commit()
        Catch
            tx.Rollback()
            Throw
        End Try
    End Sub

#End Region

End Class
