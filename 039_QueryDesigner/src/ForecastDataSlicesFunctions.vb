' Keeps per-user forecast data slices: stored rows that restrict which values of a forecast's
' group fields a user may see. The constructor stores connection and web-service settings and then
' calls Connect, which opens the database through DBInstance and creates the slices table when it
' is missing. LoadData fills the shared m_DataSlices collection from that table, BuildWHEREClause
' and GetPivotedDataView read from it, and SaveData writes it back by deleting a user's rows and
' reinserting them. Ownership and sharing questions go to the LanreVexWebServices client under the
' m_SystemAppId value. Cleanup releases the connection, the DBInstance and the web-service client.
Imports System.Text
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports NorteVo.Parsers
Imports NorteVo.LanreVex
Imports BrasaZa

Public Class ForecastDataSlicesFunctions
  ''' <summary>
  ''' Copied into m_WS.Url in the constructor, so changing it later does not redirect the client.
  ''' </summary>
  Private m_WebServiceURL As String
  ''' <summary>
  ''' Separator handed to the GetOwner parser to split the owner reply from the web service.
  ''' </summary>
  Private m_AppSeparator As String
  
  ''' <summary>
  ''' Created by Connect; every table check and SQL statement in this class runs through it.
  ''' </summary>
  Private DBI As BrasaZa.DatabaseClasses.DBInstance
  ''' <summary>
  ''' Live connection returned by DBI.Connect and passed to each RunNonQuery call.
  ''' </summary>
  Private DB As Data.Common.DbConnection
  Private m_ConnObject As DBInstance.DatabaseClasses.ConnectionObject
  Private m_IsConnected As Boolean
  ''' <summary>
  ''' Line break used when appending entries to Log.
  ''' </summary>
  Private NL As String = vbCrLf
  ''' <summary>
  ''' Running text log that the table maintenance methods only append to; nothing in this class
  ''' clears it.
  ''' </summary>
  Private Log As String

  Private m_UserName As String
  Private m_UserId As Integer

  ''' <summary>
  ''' Fixed in the constructor; all slice SQL and the index name are built from this table name.
  ''' </summary>
  Private m_TableName As String

  ''' <summary>
  ''' In-memory slices shared by the loading, filtering, pivoting and saving methods; LoadData
  ''' replaces the whole collection.
  ''' </summary>
  Private m_DataSlices As ForecastDataSlicesCollection
  Private m_WS As LanreVexWebServices
  ''' <summary>
  ''' Application id sent with every ownership and sharing call to the web service.
  ''' </summary>
  Private m_SystemAppId As String


  Private m_Dirty As Boolean = False

  ''' <summary>
  ''' Raised through UpdateStatusRaiseEvent, which SaveData attaches to the save helper's progress
  ''' event.
  ''' </summary>
  Public Event UpdateStatus(msg As String, perc As Integer)

  ''' <summary>
  ''' The constructor ends by calling Connect, so a new instance already holds an open connection
  ''' and the slices table exists if the connect succeeded.
  ''' </summary>
  Public Sub New(ByVal WebServiceURL As String, ByVal AppSeparator As String, ByVal ConnObject As DBInstance.DatabaseClasses.ConnectionObject, _
                 ByVal UserName As String, ByVal UserId As Integer)
    m_IsConnected = False
    m_ConnObject = ConnObject
    m_UserName = UserName
    m_UserId = UserId

    m_TableName = "FCST_DATA_SLICES"
    m_AppSeparator = AppSeparator
    m_WebServiceURL = WebServiceURL
    m_DataSlices = New ForecastDataSlicesCollection()
    m_SystemAppId = "DEMANDPLANNING"
    m_WS = New LanreVexWebServices
    m_WS.Url = m_WebServiceURL

    Call Connect()
  End Sub

  ''' <summary>
  ''' Closes the connection before releasing the DBInstance that created it; errors from Dispose are
  ''' swallowed so the remaining objects are still released.
  ''' </summary>
  Public Sub Cleanup()
    If DB IsNot Nothing Then
      DB.Close
      Try
        DB.Dispose
      Catch ex As Exception
      End Try
      DB = Nothing
    End If


    If DBI IsNot Nothing Then
      DBI.Close()
      DBI = Nothing
    End If

    If m_WS IsNot Nothing Then
      m_WS.Dispose
      m_WS = Nothing
    End If
  End Sub

  Public Property Dirty() As Boolean
    Get
      Return m_Dirty
    End Get
    Set(ByVal value As Boolean)
      m_Dirty = value
    End Set
  End Property

  Public Property DBInstance() As BrasaZa.DatabaseClasses.DBInstance
    Get
      Return DBI
    End Get
    Set(ByVal value As BrasaZa.DatabaseClasses.DBInstance)
      DBI = value
    End Set
  End Property

  Public Property DbConn() As Data.Common.DbConnection
    Get
      Return DB
    End Get
    Set(ByVal value As Data.Common.DbConnection)
      DB = value
    End Set
  End Property


  Public Property IsConnected() As Boolean
    Get
      Return m_IsConnected
    End Get
    Set(ByVal value As Boolean)
      m_IsConnected = value
    End Set
  End Property

  Public Property ConnectionObject() As DBInstance.DatabaseClasses.ConnectionObject
    Get
      Return m_ConnObject
    End Get
    Set(ByVal value As DBInstance.DatabaseClasses.ConnectionObject)
      m_ConnObject = value
    End Set
  End Property

  Public ReadOnly Property UserName() As String
    Get
      Return m_UserName
    End Get
  End Property

  Public ReadOnly Property UserId() As Integer
    Get
      Return m_UserId
    End Get
  End Property

  Public Property DataSlices() As ForecastDataSlicesCollection
    Get
      Return m_DataSlices
    End Get
    Set(ByVal value As ForecastDataSlicesCollection)
      m_DataSlices = value
    End Set
  End Property

  ''' <summary>
  ''' A state of Connecting or Open both count as connected; only then is ValidateTable run, so a
  ''' failed connect leaves m_IsConnected False and later queries are skipped.
  ''' </summary>
  Public Sub Connect()
    DBI = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
    DB = DBI.Connect
    If DB.State = ConnectionState.Connecting Or DB.State = ConnectionState.Open Then
      m_IsConnected = True
      Call ValidateTable()
    End If
  End Sub

  ''' <summary>
  ''' Returns False only when not connected; if the table is missing it is built without a forced
  ''' drop, and build errors go to a message box rather than the return value.
  ''' </summary>
  Public Function ValidateTable() As Boolean
    If m_IsConnected Then
      If DBI.DoesTableExist(m_TableName) = False Then
        Call RebuildDataSlicesTable(False)
      End If
    Else
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' With ForceRebuild False an existing table is left untouched and a missing one is built. With
  ''' True an existing table is dropped first, and a drop error stops the rebuild so the table is
  ''' not recreated.
  ''' </summary>
  Public Sub RebuildDataSlicesTable(ByVal ForceRebuild As Boolean)
    Dim sSQL As String = ""
    Dim sError As String = ""

    Try
      If DBI.DoesTableExist(m_TableName) = True Then
        If ForceRebuild = True Then
          sSQL = "DROP TABLE " & m_TableName
          Log = Log & NL & "Executing: " & sSQL & " in RebuildDataSlicesTable()" & NL
          DBI.RunNonQuery(DB, sSQL, 30, sError)
          ' RunNonQuery may leave sError as Nothing, so it is normalised before Trim is called.
          If sError Is Nothing Then sError = ""
          If sError.Trim <> "" Then
            Log = Log & NL & "[RebuildDataSlicesTable]: " & sError
            Call bsMessageBox(sError, , , "Errors")
          Else
            Call BuildDataSlicesTable()
          End If
        End If
      Else
        Call BuildDataSlicesTable()
      End If
    Catch ex As Exception
      Log = Log & NL & "Exception in RebuildDataSlicesTable: " & NL & ex.Message & NL
      Call bsMessageBox(ex.Message, , , "Error")
    End Try
    Log = Log & NL & "----------------------------------------------------------" & NL
  End Sub

  ''' <summary>
  ''' Does nothing when the table is missing; drop errors and exceptions are logged and shown, never
  ''' thrown to the caller.
  ''' </summary>
  Public Sub DropDataSlicesTable()
    Dim sSQL As String = ""
    Dim sError As String = ""
    Try
      If DBI.DoesTableExist(m_TableName) = True Then
        sSQL = "DROP TABLE " & m_TableName
        Log = Log & NL & "Executing: " & sSQL & " in DropDataSlicesTable()" & NL
        DBI.RunNonQuery(DB, sSQL, 30, sError)
        If sError Is Nothing Then sError = ""
        If sError.Trim <> "" Then
          Log = Log & NL & "[DropDataSlicesTable]: " & sError
          Call bsMessageBox(sError, , , "Errors")
        End If
      End If
    Catch ex As Exception
      Log = Log & NL & "Exception in DropDataSlicesTable: " & NL & ex.Message & NL
      Call bsMessageBox(ex.Message, , , "Error")
    End Try
    Log = Log & NL & "----------------------------------------------------------" & NL
  End Sub

  ''' <summary>
  ''' Describes the five slice columns as FileStructure entries and lets the collection produce the
  ''' dialect-specific CREATE TABLE for the connection type, then adds an index.
  ''' </summary>
  Public Sub BuildDataSlicesTable()
    Dim FS As DBInstance.DatabaseClasses.FileStructure
    Dim FSC As DBInstance.DatabaseClasses.FileStructureCollection
    Dim sSQL As String = ""
    Dim sIdxSQL As String
    Dim sError As String = ""
    Try
      FSC = New DBInstance.DatabaseClasses.FileStructureCollection

      FS = New DBInstance.DatabaseClasses.FileStructure
      FS.ActualColumnName = "FID"
      FS.AliasColumnName = "FID"
      FS.SimpleColumnName = "FID"
      FS.ColumnSize = 20
      FS.Datatype = "VARCHAR"
      FSC.Add(FS)

      FS = New DBInstance.DatabaseClasses.FileStructure
      FS.ActualColumnName = "USER_ID"
      FS.AliasColumnName = "USER_ID"
      FS.SimpleColumnName = "USER_ID"
      FS.ColumnSize = 10
      FS.Datatype = "INTEGER"
      FSC.Add(FS)

      FS = New DBInstance.DatabaseClasses.FileStructure
      FS.ActualColumnName = "USER_NAME"
      FS.AliasColumnName = "USER_NAME"
      FS.SimpleColumnName = "USER_NAME"
      FS.ColumnSize = 128
      FS.Datatype = "VARCHAR"
      FSC.Add(FS)

      FS = New DBInstance.DatabaseClasses.FileStructure
      FS.ActualColumnName = "GROUP_FIELD"
      FS.AliasColumnName = "GROUP_FIELD"
      FS.SimpleColumnName = "GROUP_FIELD"
      FS.ColumnSize = 128
      FS.Datatype = "VARCHAR"
      FSC.Add(FS)

      FS = New DBInstance.DatabaseClasses.FileStructure
      FS.ActualColumnName = "SEL_VALUE"
      FS.AliasColumnName = "SEL_VALUE"
      FS.SimpleColumnName = "SEL_VALUE"
      FS.ColumnSize = 500
      FS.Datatype = "VARCHAR"
      FSC.Add(FS)

      If FSC IsNot Nothing Then
        sSQL = FSC.BuildCreateTableStatement(m_TableName, m_ConnObject.ConnectionType)
      End If
      Log = Log & NL & "Generated in BuildDataSlicesTable: " & NL & sSQL & NL
      DBI.RunNonQuery(DB, sSQL, 30, sError)
      If sError Is Nothing Then sError = ""
      If sError.Trim <> "" Then
        Log = Log & NL & "Errors: " & NL & sError & NL
        Call bsMessageBox(sError, , , "Errors")
      End If

      ' The index covers (FID, USER_ID), the pair that LoadData and DeleteRecords filter on; it is
      ' attempted even if the CREATE TABLE step reported an error.
      sIdxSQL = "CREATE INDEX " & m_TableName & "_IDX" & " ON " & m_TableName & "(FID, USER_ID)"
      Log = Log & NL & "Create Index: " & NL & sIdxSQL & NL
      DBI.RunNonQuery(DB, sIdxSQL, 30, sError)
      If sError Is Nothing Then sError = ""
      If sError.Trim <> "" Then
        Log = Log & NL & "Errors: " & NL & sError & NL
        Call bsMessageBox(sError, , , "Errors")
      End If
    Catch ex As Exception
      Log = Log & NL & "Exception in BuildDataSlicesTable: " & NL & ex.Message & NL
      Call bsMessageBox(ex.Message, , , "Error")
    End Try
    Log = Log & NL & "----------------------------------------------------------" & NL
  End Sub

  Public Sub UpdateStatusRaiseEvent(ByVal msg As String, ByVal perc As Integer)
    RaiseEvent UpdateStatus(msg, perc)
  End Sub

  ''' <summary>
  ''' Returns "" when there are no slices or when UserName matches the forecast owner (trimmed,
  ''' case-insensitive), meaning no filter. Otherwise builds one "(FIELD IN (v1, v2))" term per
  ''' group field for that FID and UserId and joins the terms with " AND ".
  ''' </summary>
  Public Function BuildWHEREClause(ByVal FID As String, _
                                   ByVal UserId As Integer, _
                                   ByVal UserName As String) As String

    Dim output As String = ""
    Dim NewSQL As String = ""
    Dim OutputStr As String = ""
    Dim CurGroupField As String = ""
    ' BeenThruOnce marks the first value of the current group so that value gets no comma before
    ' it.
    Dim BeenThruOnce As Boolean = True
    Dim NewVarName As String
    Dim Delimeter As String = ", "
    Dim DataSlice As ForecastDataSlices
    Dim NewFS As DBInstance.DatabaseClasses.FileStructure = Nothing
    Dim Schema As DBInstance.DatabaseClasses.FileStructureCollection = Nothing
    Dim FilterValStr As String
    Dim FilterVal As String = ""
    Dim SortMe As Integer = 1
    Dim SortedList As SortedList = New SortedList()
    Dim SortedStr As String
    Dim aList As ArrayList

    aList = New ArrayList

    SortedStr = ""
    FilterValStr = ""
    DataSlice = Nothing

    ' A Nothing collection yields an empty clause, the same result as the owner case.
    If m_DataSlices Is Nothing Then Return ""

    ' Need to get the owner first
    Dim ForecastOwner As String = Me.GetForecastOwner(FID)
    ' A failed owner lookup can return Nothing, which is turned into "" so the upper-case
    ' comparison below cannot throw.
    If ForecastOwner Is Nothing Then ForecastOwner = ""
    If UserName Is Nothing Then UserName = ""

    If ForecastOwner.Trim.ToUpper = UserName.Trim.ToUpper Then
      ' Return all values if we are the owner of the forecast.
      Return ""
    End If

    ' Get the schema now
    Schema = DBI.GetTableSchema(FID & "_FORECAST")

    ' Then Sort Them
    For Each DataSlice In m_DataSlices
      ' Only slices for this forecast and this user take part; other users' slices in the
      ' collection are ignored.
      If DataSlice.FID = FID And DataSlice.USER_ID = UserId Then
        ' The key is GROUP_FIELD plus a running counter, so values of one group sort next to each
        ' other and stay unique. Example: REGION East, PRODUCT A, REGION West give keys REGION1,
        ' PRODUCT2, REGION3 and are read back as PRODUCT2, REGION1, REGION3.
        SortedList.Add(DataSlice.GROUP_FIELD & SortMe.ToString, DataSlice)
        SortMe = SortMe + 1
      End If
    Next

    ' Now we iterate and build output
    FilterVal = ""
    BeenThruOnce = True
    Delimeter = ""
    ' Values of one group arrive adjacent, so a change of GROUP_FIELD is the signal to close the
    ' previous IN list and open a new one.
    For Each DataSlice In SortedList.Values
      If CurGroupField = DataSlice.GROUP_FIELD Then
        ' Just keep adding it on
      Else
        ' FilterVal is empty only before the first group, so the first change opens a list without
        ' closing anything.
        If FilterVal.Trim <> "" Then
          ' End the current parenthetical
          FilterVal += "))"
          ' And add that criterion to the alist
          aList.Add(FilterVal)
        End If
        ' reset
        BeenThruOnce = True
        Delimeter = ""
        ' Now we need to start a new parenthetical
        FilterVal = ""
        FilterVal = "(" & DataSlice.GROUP_FIELD & " IN ("
        ' The column's schema entry from the forecast table is kept for the whole group, so every
        ' value of that group is formatted for that column's type.
        NewFS = Schema.GetBySimpleColumnName(DataSlice.GROUP_FIELD)
      End If
      ' Next we need to do is add that piece to the criteria
      ' The first value of a group gets no delimeter, the following ones get ","
      If BeenThruOnce = True Then
        BeenThruOnce = False
      Else
        Delimeter = ", "
      End If

      ' PrepForSQL formats the value for the connection type and default date format. Continuing
      ' the example, this leads to the two terms for PRODUCT (A) and REGION (East, West).
      FilterVal = FilterVal & Delimeter & NewFS.PrepForSQL(DataSlice.SEL_VALUE, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat)
      CurGroupField = DataSlice.GROUP_FIELD
    Next

    ' Add the last bit of filterval to the alist
    If FilterVal.Trim <> "" Then
      ' End the current parenthetical
      FilterVal += "))"
      ' And add that criterion to the alist
      aList.Add(FilterVal)
    End If

    BeenThruOnce = True
    Delimeter = ""
    OutputStr = ""
    ' The first term is added without a separator and each later one is preceded by " AND ".
    For Each NewSQL In aList
      If BeenThruOnce = True Then
        BeenThruOnce = False
        Delimeter = ""
      Else
        Delimeter = " AND "
      End If
      OutputStr = OutputStr & Delimeter & NewSQL
    Next

    Return OutputStr
  End Function

  ''' <summary>
  ''' Doubles each single quote and wraps the result in quotes; on MsSql backslashes are doubled as
  ''' well. Example: O'Brien becomes 'O''Brien', and on MsSql a\b becomes 'a\\b'.
  ''' </summary>
  Public Function prep(ByVal val As String) As String
    ' Purpose : Covert a string with ' marks in it to a SQL string
    Dim SB As New StringBuilder
    Dim SB2 As New StringBuilder
    Dim Stuff As String = val
    SB.Append(val)
    SB = SB.Replace("'".ToString, "''".ToString)
    If m_ConnObject.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MsSql Then
      SB = SB.Replace("\", "\\")
    End If
    SB2.Append("'".ToString)
    SB2.Append(SB.ToString)
    SB2.Append("'".ToString)
    Stuff = SB2.ToString
    Return Stuff
  End Function

  ''' <summary>
  ''' Returns the count reported by RunNonQuery, or 0 when not connected; an SQL error is shown but
  ''' the count is still returned.
  ''' </summary>
  Public Function DeleteRecords(ByVal ForecastId As String, ByVal UserId As Integer) As Integer
    Dim sSQL As String = ""
    Dim sError As String = ""
    Dim tryFS As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure
    Dim cnt As Integer = 0
    If m_IsConnected Then
      sSQL = ""
      sSQL = sSQL & "DELETE FROM " & m_TableName & " "
      ' FID is quoted through prep; UserId is an Integer and is placed in the SQL unquoted.
      sSQL = sSQL & "WHERE FID = " & prep(ForecastId) & " AND USER_ID = " & UserId.ToString
      cnt = DBI.RunNonQuery(DB, sSQL, 120, sError)
      If sError Is Nothing Then sError = ""
      If sError.Trim <> "" Then
        Call bsMessageBox(sError, , , "Error")
      End If
    End If
    Return cnt
  End Function

  ''' <summary>
  ''' Builds one string column per group field and fills each column from the top with that field's
  ''' slice values. Values in one row are not linked: with REGION East, West, North and PRODUCT A,
  ''' row 0 holds East and A while rows 1 and 2 leave PRODUCT empty. Returns Nothing when Def is
  ''' Nothing.
  ''' </summary>
  Public Function GetPivotedDataView(ByVal Def As ForecastDefinition) As DataTable
    Dim DT As DataTable = Nothing
    Dim col As DataColumn = Nothing
    Dim row As DataRow = Nothing
    Dim DS As ForecastDataSlices
    Dim SortCrit As String = ""
    Dim TmpId As String = ""
    Dim Grp As String = ""
    Dim curRow As Integer = 0
    If Def IsNot Nothing Then
      DT = New DataTable("DATASLICESVIEW")
      For Each Grp In Def.GroupFields
        col = New DataColumn(Grp, GetType(String))
        DT.Columns.Add(col)
      Next

      For Each fld As String In Def.GroupFields

        curRow = 0
        For Each DS In m_DataSlices.GetDataForGroup(fld)
          ' Reuses an existing row when an earlier group field already created it, and appends a
          ' new row otherwise, so the row count equals the longest value list.
          If (curRow + 1) <= DT.Rows.Count Then
            row = DT.Rows.Item(curRow)
            row.Item(fld) = DS.SEL_VALUE
          Else
            row = DT.NewRow
            row.Item(fld) = DS.SEL_VALUE
            DT.Rows.Add(row)
          End If
          curRow = curRow + 1
        Next

      Next

      ' With no slices at all, a single row of "*" in every column is returned so the view is
      ' never empty.
      If DT.Rows.Count = 0 Then
        row = DT.NewRow
        For Each fld As String In Def.GroupFields
          row.Item(fld) = "*"
        Next
        DT.Rows.Add(row)
      End If

    End If
    Return DT
  End Function

  ''' <summary>
  ''' Returns the distinct non-null values of GroupField in the forecast's data table, in ascending
  ''' order. Any exception is shown and the values read so far are returned.
  ''' </summary>
  Public Function GetValues(ByVal FID As String, ByVal GroupField As String) As ArrayList
    Dim sSQL As String = ""
    Dim sError As String = ""
    Dim DR As Data.Common.DbDataReader = Nothing
    Dim tryFS As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure
    Dim alist As ArrayList = New ArrayList

    Try
      sSQL = ""
      ' The column name goes through WrapColumnNameForSQL, while the table name is FID plus
      ' "_FORECAST", the same table BuildWHEREClause reads the schema from.
      sSQL = sSQL & "SELECT " & tryFS.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & " "
      sSQL = sSQL & "FROM " & FID & "_FORECAST "
      sSQL = sSQL & "GROUP BY " & tryFS.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & " "
      sSQL = sSQL & "ORDER BY " & tryFS.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & " "

      DR = DBI.RunQueryGetReader(sSQL, 240, sError)

      If DR IsNot Nothing Then
        While DR.Read
          If IsDBNull(DR(GroupField)) = False Then
            alist.Add(DR(GroupField))
          End If
        End While
      End If

    Catch ex As Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally
      ' The reader is closed in Finally so it is released even when reading throws.
      If DR IsNot Nothing Then
        DR.Close()
        DR = Nothing
      End If
    End Try
    Return alist
  End Function


  ''' <summary>
  ''' USER_ID defaults to -1; any value of 0 or below loads slices for every user of the forecast,
  ''' and a positive value loads only that user's slices.
  ''' </summary>
  Public Sub LoadData(ByVal FID As String, Optional ByVal USER_ID As Integer = -1)
    Dim DT As DataTable = Nothing
    Dim col As DataColumn = Nothing
    Dim row As DataRow = Nothing
    Dim DS As ForecastDataSlices
    Dim sSQL As String = ""
    Dim sError As String = ""
    Dim TmpId As String
    Dim TmpUserId As Integer
    Dim TmpUserName As String
    Dim GroupField As String
    Dim SelValue As String
    Dim tryFS As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure

    If m_IsConnected Then
      sSQL = ""
      sSQL = sSQL & "SELECT FID, USER_ID, USER_NAME, GROUP_FIELD, SEL_VALUE FROM " & m_TableName & " "
      sSQL = sSQL & "WHERE FID = " & prep(FID)
      If USER_ID > 0 Then
        sSQL = sSQL & " AND USER_ID = " & USER_ID.ToString
      End If

      DT = DBI.RunQuery(sSQL, 120, sError)
      If sError Is Nothing Then sError = ""
      If sError.Trim <> "" Then
        Call bsMessageBox(sError, , , "Error")
        ' On an SQL error DT is cleared, so the existing m_DataSlices is kept rather than replaced
        ' by an empty collection.
        DT = Nothing
      End If

      If DT IsNot Nothing Then
        m_DataSlices = New ForecastDataSlicesCollection
        For Each row In DT.Rows

          TmpId = ""
          TmpUserId = 0
          TmpUserName = ""
          GroupField = ""
          SelValue = ""

          ' Null columns leave the defaults set just above ("" for text, 0 for USER_ID), so every
          ' slice gets non-null fields.
          If IsDBNull(row("FID")) = False Then
            TmpId = row("FID")
          End If

          If IsDBNull(row("USER_ID")) = False Then
            TmpUserId = row("USER_ID")
          End If

          If IsDBNull(row("USER_NAME")) = False Then
            TmpUserName = row("USER_NAME")
          End If

          If IsDBNull(row("GROUP_FIELD")) = False Then
            GroupField = row("GROUP_FIELD")
          End If

          If IsDBNull(row("SEL_VALUE")) = False Then
            SelValue = row("SEL_VALUE")
          End If

          DS = New ForecastDataSlices
          DS.FID = TmpId
          DS.USER_ID = TmpUserId
          DS.USER_NAME = TmpUserName
          DS.GROUP_FIELD = GroupField
          DS.SEL_VALUE = SelValue

          m_DataSlices.Add(DS)
        Next
      End If
    End If
  End Sub


  ''' <summary>
  ''' Replaces the user's slices for FID by deleting the stored rows first and then inserting the
  ''' current ones. UserId is a String here and is converted to Integer where it is passed on.
  ''' Exceptions are caught and shown in a message box.
  ''' </summary>
  Public Sub SaveData(ByVal FID As String, ByVal UserId As String)

    '    FID
    '    USER_ID
    '    USER_NAME
    '    GROUP_FIELD
    '    SEL_VALUE
    Dim DT As DataTable = Nothing
    ' Names of the key columns handed to the save helper.
    Dim SaveFields As ArrayList = New ArrayList
    Dim GTEF As GenericTableEditorFunctions = Nothing

    Try

      ' For save
      ' FID (PK)
      ' USER_ID (PK)
      ' GROUP_FIELD (PK)
      '
      ' FID
      ' USER_ID
      ' USER_NAME
      ' GROUP_FIELD
      ' SEL_VALUE

      Call DeleteRecords(FID, UserId)

      ' Rows are taken from the in-memory collection filtered by FID and UserId, so only this
      ' user's slices are written back after the delete.
      DT = BuildDataTableForSave(FID, UserId)
      If DT IsNot Nothing Then
        SaveFields.Add("FID")
        SaveFields.Add("USER_ID")
        SaveFields.Add("GROUP_FIELD")

        ' The three key names match the PK__ columns that BuildDataTableForSave fills; the helper
        ' gets its own connection through Connect.
        GTEF = New GenericTableEditorFunctions(m_ConnObject, m_ConnObject.DefaultRowsPerTransaction, m_TableName, SaveFields, "", "")
        GTEF.Connect()
        ' Progress from the helper is re-raised as this class's UpdateStatus event.
        AddHandler GTEF.UpdateProgress, AddressOf UpdateStatusRaiseEvent
        GTEF.Save(DT, m_ConnObject.DefaultDateFormat)
      End If

    Catch ex As System.Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally
      If GTEF IsNot Nothing Then
        ' The helper is cleaned up in Finally whether the save succeeds or throws.
        GTEF.Cleanup()
        GTEF = Nothing
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Each key value is written twice, once into a PK__ column and once into the plain column of the
  ''' same name, so the table carries both the key and the data values for every slice of this FID
  ''' and user.
  ''' </summary>
  Public Function BuildDataTableForSave(ByVal FID As String, ByVal UserId As String) As DataTable
    Dim cnt As Integer = 0
    Dim DT As DataTable = New DataTable("DataSlices")
    Dim col As DataColumn
    Dim DS As ForecastDataSlices
    Dim row As DataRow
    Dim DSC As ForecastDataSlicesCollection


    col = New DataColumn("PK__FID", GetType(String))
    DT.Columns.Add(col)

    col = New DataColumn("PK__USER_ID", GetType(Integer))
    DT.Columns.Add(col)

    col = New DataColumn("PK__GROUP_FIELD", GetType(String))
    DT.Columns.Add(col)

    col = New DataColumn("FID", GetType(String))
    DT.Columns.Add(col)

    col = New DataColumn("USER_ID", GetType(Integer))
    DT.Columns.Add(col)

    col = New DataColumn("USER_NAME", GetType(String))
    DT.Columns.Add(col)

    col = New DataColumn("GROUP_FIELD", GetType(String))
    DT.Columns.Add(col)

    col = New DataColumn("SEL_VALUE", GetType(String))
    DT.Columns.Add(col)

    ' GetData selects the slices for this forecast and user from the collection loaded earlier.
    DSC = m_DataSlices.GetData(FID, UserId)

    ' Add All Rows..
    For Each DS In DSC
      row = DT.NewRow
      row("PK__FID") = DS.FID
      row("PK__USER_ID") = DS.USER_ID
      row("PK__GROUP_FIELD") = DS.GROUP_FIELD
      row("FID") = DS.FID
      row("USER_ID") = DS.USER_ID
      row("USER_NAME") = DS.USER_NAME
      row("GROUP_FIELD") = DS.GROUP_FIELD
      row("SEL_VALUE") = DS.SEL_VALUE
      DT.Rows.Add(row)
    Next

    Return DT
  End Function

  ''' <summary>
  ''' Removes each "F" from the id and converts the rest to Integer, so "F123" becomes 123; a
  ''' non-numeric id throws, which is shown and leaves Result as "". Only a SUCCESS parse replaces
  ''' Result with the owner; otherwise the service reply string is returned.
  ''' </summary>
  Public Function GetForecastOwner(ByVal ForecastId As String) As String
    Dim tmpId As Integer
    Dim Parse As GetOwner
    Dim Result As String = ""
    Try
      If ForecastId = Nothing Then ForecastId = ""

      If ForecastId.ToUpper.StartsWith("F") Then
        ForecastId = ForecastId.Replace("F", "")
      End If

      tmpId = ForecastId
      Result = m_WS.GetApplicationDocOwner(tmpId, m_SystemAppId, GenCert("GetApplicationDocOwner"))
      Parse = New GetOwner(Result, m_AppSeparator)
      If Parse.ReturnType = ReturnTypes.SUCCESS Then
        Result = Parse.Owner
      End If
    Catch ex As Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally

    End Try
    Return Result
  End Function

  ''' <summary>
  ''' Returns the first table of the service reply only when it is named USERS; any other reply or
  ''' an exception gives Nothing.
  ''' </summary>
  Public Function GetBlueSkyUsers() As DataTable
    Dim DS As DataSet
    Dim DT As DataTable = Nothing
    Try
      DS = m_WS.GetUsers(GenCert("GetUsers"))
      If DS IsNot Nothing Then
        If DS.Tables.Count > 0 Then
          If DS.Tables(0).TableName = "USERS" Then
            DT = DS.Tables(0)
          End If
        End If
      End If
    Catch ex As Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally

    End Try
    Return DT
  End Function

  ''' <summary>
  ''' Keys are upper-cased USER_ROLE_NAME values with a value of 1, so names differing only in case
  ''' are stored once; rows with a null name are skipped. Returns an empty table when the reply is
  ''' not APPLICATIONDOCSHARES or the call fails.
  ''' </summary>
  Public Function GetAllSharedUsersHashTable(ByVal ForecastId As String) As Hashtable
    Dim Result As Data.DataSet
    Dim DT As DataTable = Nothing
    Dim DR As DataRow = Nothing
    Dim HT As Hashtable = New Hashtable
    Try
      If ForecastId = Nothing Then ForecastId = ""

      If ForecastId.ToUpper.StartsWith("F") Then
        ForecastId = ForecastId.Replace("F", "")
      End If

      Dim TmpApplicationDocId As Integer = ForecastId
      Result = m_WS.GetUserRolesSharedWithApplicationDoc(TmpApplicationDocId, m_SystemAppId, GenCert("GetUserRolesSharedWithApplicationDoc"))

      If Result IsNot Nothing Then
        If Result.Tables.Count > 0 Then
          If Result.Tables(0).TableName = "APPLICATIONDOCSHARES" Then
            DT = Result.Tables(0)

            For Each DR In DT.Rows
              If IsDBNull(DR("USER_ROLE_NAME")) = False Then
                ' Checking for the key first avoids the exception Hashtable.Add throws on a
                ' duplicate key.
                If HT.Item(DR("USER_ROLE_NAME").ToString().ToUpper()) Is Nothing Then
                  HT.Add(DR("USER_ROLE_NAME").ToString().ToUpper(), 1)
                End If
              End If
            Next

          End If
        End If
      End If
    Catch ex As Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally

    End Try
    Return HT
  End Function

  ''' <summary>
  ''' Uses the same F-removal and Integer conversion as GetForecastOwner; any exception is shown and
  ''' the result stays False.
  ''' </summary>
  Public Function IsForecastSharedWithUserOrRole(ByVal ForecastId As String, ByVal UserId As Integer) As Boolean
    Dim TmpUserId As Integer
    Dim TmpForecastId As Integer
    Dim zentaVioShared As Boolean = False

    Try
      If ForecastId = Nothing Then ForecastId = ""

      If ForecastId.ToUpper.StartsWith("F") Then
        ForecastId = ForecastId.Replace("F", "")
      End If

      TmpForecastId = ForecastId

      zentaVioShared = m_WS.IsApplicationDocShared(TmpForecastId, UserId, GenCert("IsApplicationDocShared"))

    Catch ex As Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally

    End Try
    Return zentaVioShared
  End Function

  ''' <summary>
  ''' Returns True only when the service call completes without an exception; the call's own result
  ''' is not inspected.
  ''' </summary>
  Public Function SetShare(ByVal ForecastId As String, ByVal UserId As Integer, ByVal IsShared As Boolean) As Boolean
    Dim Reason As String
    Dim Result As Boolean
    Dim ParmList As ArrayList = New ArrayList
    Dim appId As Integer
    Dim usrId As Integer
    Dim Ret As Boolean = False
    Try
      If ForecastId = Nothing Then ForecastId = ""

      If ForecastId.ToUpper.StartsWith("F") Then
        ForecastId = ForecastId.Replace("F", "")
      End If

      appId = ForecastId

      m_WS.SetApplicationDocShare(appId, UserId, IsShared, GenCert("SetApplicationDocShare"))
      Ret = True

    Catch ex As Exception
      Call bsMessageBox(ex.Message, , , "Error")
    Finally

    End Try
    Return Ret
  End Function

End Class
