' Copies a source table into a new destination table over the connection described by a
' ConnectionObject. Connect opens the source connection. CreatePopulateTable reads the source
' schema and issues a CREATE TABLE built from each column's definition. It then streams the source
' rows through a reader, writes them in batches of INSERT text over a second connection, and
' raises UpdateStatus after each batch. Cleanup closes the source connection. Calls must run in
' that order: without a successful Connect, CreatePopulateTable does nothing and returns an empty
' string.
Imports System.Text
Imports System.Data.Common


Public Class DuplicateTable

#Region "Class Events"

    ''' <summary>
    ''' Raised after every executed batch, carrying a message and the running total of rows reported
    ''' by ExecuteNonQuery rather than the number of rows read.
    ''' </summary>
    Public Event UpdateStatus(ByVal msg As String, ByVal CurrentRowCount As Integer)

#End Region

#Region "Member Variables"
    ''' <summary>
    ''' holds the connection object to use to duplicate a table
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ConnObj As ConnectionObject

    ''' <summary>
    ''' Source-side database wrapper and connection, created by Connect and released by Cleanup; the
    ''' destination connection is separate and local to CreatePopulateTable.
    ''' </summary>
    Private Dbi As DatabaseClasses.DBInstance
    Private Db As DbConnection
    Private SourceTable As String
    Private DestinationTable As String
    ''' <summary>
    ''' Number of rows gathered into one command before it is executed; a value of 1 or less sends
    ''' every row on its own, since RowCount reaches it after the first row.
    ''' </summary>
    Private RowsPerTransaction As Integer
    ''' <summary>
    ''' Mask handed to PrepForSQL when date values are turned into SQL literals.
    ''' </summary>
    Private DbDateFormat As String
    ''' <summary>
    ''' Set only by Connect; CreatePopulateTable checks it and skips all work when it is False.
    ''' </summary>
    Private IsConnected As Boolean
#End Region

#Region "Constructor/Destructor"
    Public Sub New(ByVal ConnObj As ConnectionObject, ByVal SrcTableName As String, ByVal DestTableName As String, ByVal RowsPerTrans As Integer, ByVal DbDateFormatMask As String)
        ' use this construct to duplicate tables on the same server but not on the same database
        m_ConnObj = ConnObj
        SourceTable = SrcTableName
        DestinationTable = DestTableName
        RowsPerTransaction = RowsPerTrans
        DbDateFormat = DbDateFormatMask

        IsConnected = False
    End Sub
    Public Sub Connect()
        Dbi = New DatabaseClasses.DBInstance(m_ConnObj.BuildConnectString, m_ConnObj.ConnectionType)
        Db = Dbi.Connect()
        ' Connecting counts as connected too, so IsConnected can be True before the connection is
        ' fully open.
        If Db IsNot Nothing AndAlso (Db.State = ConnectionState.Connecting Or Db.State = ConnectionState.Open) Then
            IsConnected = True
        End If
    End Sub
    ''' <summary>
    ''' Releases only the source connection; CreatePopulateTable disposes its own destination
    ''' objects in its Finally block.
    ''' </summary>
    Public Sub Cleanup()
        If Not Db Is Nothing Then
            Db.Close()
            Db.Dispose()
            Db = Nothing
        End If
        If Not Dbi Is Nothing Then
            Dbi.Close()
            Dbi = Nothing
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns an empty string on success or when nothing could be done, RunNonQuery's error text
    ''' when CREATE TABLE fails, or the exception message for any later failure. No DbTransaction is
    ''' used, so batches executed before a failure remain in the destination table.
    ''' </summary>
    Public Function CreatePopulateTable() As String
        Dim CreateTableSql As String
        Dim FirstRecord As Boolean = True
        Dim CommaSeperator As String
        Dim tab As String = ControlChars.Tab
        Dim cr As String = ControlChars.NewLine
        Dim Value As String
        Dim FileStructure As FileStructure
        Dim arrFileStructure As FileStructureCollection = Nothing
        FileStructure = Nothing
        Dim ErrMsg As String
        Dim RowCount As Integer = 0
        Dim RowString As String
        Dim Cmd As DbCommand
        Dim TotalRowsAffected As Integer
        Dim ErrMessage As String = ""
        Dim FieldList As String = ""
        Dim CurCommaSeperator As String = ""
        Dim DataReader As DbDataReader = Nothing
        Dim sqlBuilder As StringBuilder = Nothing
        Dim DestDbi As DatabaseClasses.DBInstance
        Dim DestDb As DbConnection
        Dim InsertSql As String
        Dim Sql As String
        Dim FirstInsert As Boolean
        Dim InsertCmd As DbCommand
        Dim ValueStrings As String
        Dim CurValueString As String
        Dim InsertRowsAffected As Integer

        Cmd = Nothing
        InsertCmd = Nothing
        DestDbi = Nothing
        DestDb = Nothing
        ValueStrings = ""
        Sql = ""
        InsertSql = ""
        InsertRowsAffected = 0
        ErrMsg = ""

        Try
            If IsConnected Then
                ' A Nothing schema ends the method quietly with an empty result.
                arrFileStructure = Dbi.GetTableSchema(SourceTable)
                If Not arrFileStructure Is Nothing Then
                    CreateTableSql = "CREATE TABLE " & DestinationTable & cr
                    CreateTableSql = CreateTableSql & "(" & cr
                    For Each FileStructure In arrFileStructure
                        If FirstRecord = True Then
                            FirstRecord = False
                            CommaSeperator = ""
                        Else
                            CommaSeperator = ", "
                        End If
                        ' Each column goes on its own line; for columns A and B the text is CREATE
                        ' TABLE Dest, then "(", A's definition, a line starting ", " with B's
                        ' definition, and ")", while FieldList becomes "A, B" for the SELECT and
                        ' the INSERT.
                        CreateTableSql = CreateTableSql & CommaSeperator & cr
                        ' The definition text depends on the connection type, so the same schema
                        ' produces dialect-specific DDL.
                        CreateTableSql = CreateTableSql & FileStructure.GetCreateTableDefinition(m_ConnObj.ConnectionType)
                        FieldList = FieldList & CommaSeperator & FileStructure.SimpleColumnName

                    Next
                    CreateTableSql = CreateTableSql & ")"

                    ''create the table on the destination
                    Dbi.RunNonQuery(m_ConnObj, CreateTableSql, 30, ErrMsg)

                    'check for errors creating the table, if any, return it now otherwise populate the table...
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    ' Returning here skips the copy, but the Finally block still runs over objects
                    ' that are all still Nothing.
                    If ErrMsg.Trim <> "" Then
                        Return ErrMsg
                    Else

                        sqlBuilder = New StringBuilder
                        ' The SELECT reuses the CREATE TABLE variable and reads only the columns
                        ' the schema listed.
                        CreateTableSql = "SELECT " & FieldList & " FROM " & SourceTable

                        Cmd = Db.CreateCommand
                        Cmd.CommandText = CreateTableSql


                        DataReader = Cmd.ExecuteReader

                        'create a new dbinstance
                        DestDbi = New DatabaseClasses.DBInstance(m_ConnObj.BuildConnectString, m_ConnObj.ConnectionType)
                        DestDb = DestDbi.Connect()

                        InsertSql = "INSERT INTO " & DestinationTable & "(" & FieldList & ") VALUES"

                        FirstInsert = True
                        ValueStrings = ""
                        While DataReader.Read
                            FirstRecord = True
                            CurCommaSeperator = ""
                            RowString = ""
                            ' Values are fetched by column name in schema order, so RowString
                            ' lines up with FieldList. DBNull becomes the literal NULL, and
                            ' everything else goes through PrepForSQL, whose text is spliced
                            ' directly into the SQL.
                            For Each FileStructure In arrFileStructure
                                If FirstRecord = True Then
                                    FirstRecord = False
                                    CurCommaSeperator = ""
                                Else
                                    CurCommaSeperator = ", "
                                End If

                                If IsDBNull(DataReader(FileStructure.SimpleColumnName)) = False Then

                                    Value = FileStructure.PrepForSQL(DataReader(FileStructure.SimpleColumnName), m_ConnObj.ConnectionType, DbDateFormat)
                                    RowString = RowString & CurCommaSeperator & Value
                                Else
                                    Value = "NULL"
                                    RowString = RowString & CurCommaSeperator & Value
                                End If

                            Next
                            RowCount = RowCount + 1

                            ' MySQL gets one INSERT with a multi-row VALUES list; with
                            ' RowsPerTransaction 2 the command is INSERT INTO Dest(A, B) VALUES(1,
                            ' 'x'), followed on a new line by (2, 'y').
                            If m_ConnObj.ConnectionType = ConnectionTypes.MySQL Then
                                If FirstInsert Then
                                    FirstInsert = False
                                    CurValueString = ""
                                Else
                                    CurValueString = ", " & cr
                                End If
                                sqlBuilder.Append(CurValueString & "(" & RowString & ")")

                                If RowCount >= RowsPerTransaction Then
                                    Sql = InsertSql & sqlBuilder.ToString

                                    ' Setting Length to 0 reuses the builder's buffer, and
                                    ' restoring FirstInsert makes the next batch start without a
                                    ' leading comma.
                                    sqlBuilder.Length = 0

                                    RowCount = 0
                                    FirstInsert = True
                                    ValueStrings = ""

                                    If Sql.Chars(Sql.Length - 1) = "," Then
                                        Sql = Sql.Substring(0, Sql.Length - 1)
                                    End If
                                    InsertCmd = DestDb.CreateCommand

                                    InsertCmd.CommandText = Sql
                                    InsertRowsAffected = InsertCmd.ExecuteNonQuery
                                    TotalRowsAffected += InsertRowsAffected
                                    RaiseEvent UpdateStatus(DestinationTable & " - Records written: " & TotalRowsAffected.ToString, TotalRowsAffected)
                                End If
                            Else
                                ' Other databases get one full INSERT per row joined by "; ", such
                                ' as "INSERT INTO Dest(A) VALUES(1); INSERT INTO Dest(A)
                                ' VALUES(2); ", executed as a single command.
                                sqlBuilder.Append(InsertSql & "(" & RowString & "); ")

                                If RowCount >= RowsPerTransaction Then
                                    Sql = sqlBuilder.ToString

                                    sqlBuilder.Length = 0

                                    RowCount = 0

                                    If Sql.Chars(Sql.Length - 1) = "," Then
                                        Sql = Sql.Substring(0, Sql.Length - 1)
                                    End If

                                    If m_ConnObj.ConnectionType = ConnectionTypes.Oracle Then
                                        ' Oracle receives the semicolon-joined batch reshaped by
                                        ' FormatBatchSQLForOracle before execution.
                                        Sql = Dbi.FormatBatchSQLForOracle(Sql)
                                    End If
                                    InsertCmd = DestDb.CreateCommand

                                    InsertCmd.CommandText = Sql
                                    InsertRowsAffected = InsertCmd.ExecuteNonQuery
                                    TotalRowsAffected += InsertRowsAffected
                                    RaiseEvent UpdateStatus(DestinationTable & " - Records written: " & TotalRowsAffected.ToString, TotalRowsAffected)
                                End If
                            End If


                        End While

                        ' Flushes the last partial batch when the row count was not a multiple of
                        ' RowsPerTransaction; for example, 5 rows with a batch size of 2 leave one
                        ' row for this step.
                        If m_ConnObj.ConnectionType = ConnectionTypes.MySQL Then
                            'any remaining values
                            If sqlBuilder.Length > 0 Then
                                Sql = InsertSql & sqlBuilder.ToString

                                sqlBuilder.Length = 0

                                InsertCmd = DestDb.CreateCommand

                                InsertCmd.CommandText = Sql
                                InsertRowsAffected = InsertCmd.ExecuteNonQuery
                                TotalRowsAffected += InsertRowsAffected
                                RaiseEvent UpdateStatus(DestinationTable & " - Records written: " & TotalRowsAffected.ToString, TotalRowsAffected)
                            End If
                        Else
                            'any remaining values
                            If sqlBuilder.Length > 0 Then
                                Sql = sqlBuilder.ToString

                                sqlBuilder.Length = 0

                                If m_ConnObj.ConnectionType = ConnectionTypes.Oracle Then
                                    Sql = Dbi.FormatBatchSQLForOracle(Sql)
                                End If
                                InsertCmd = DestDb.CreateCommand

                                InsertCmd.CommandText = Sql
                                InsertRowsAffected = InsertCmd.ExecuteNonQuery
                                TotalRowsAffected += InsertRowsAffected
                                RaiseEvent UpdateStatus(DestinationTable & " - Records written: " & TotalRowsAffected.ToString, TotalRowsAffected)
                            End If

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Capturing the message instead of rethrowing makes the return value the only error
            ' signal to the caller.
            ErrMessage = ex.Message
        Finally
            ' Destination objects are released whether the copy succeeded or not; the source
            ' reader and command are closed after them, while Db itself stays open until Cleanup.
            If Not DestDb Is Nothing Then
                DestDb.Close()
                DestDb.Dispose()
                DestDb = Nothing
            End If
            If Not DestDbi Is Nothing Then
                DestDbi.Close()
                DestDbi = Nothing
            End If
            If Not InsertCmd Is Nothing Then
                InsertCmd.Dispose()
                InsertCmd = Nothing
            End If

            If Not sqlBuilder Is Nothing Then
                sqlBuilder.Length = 0
                sqlBuilder = Nothing
            End If
            If Not DataReader Is Nothing Then
                DataReader.Close()
                DataReader = Nothing
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
                Cmd = Nothing
            End If
        End Try


        Return ErrMessage

    End Function

End Class
