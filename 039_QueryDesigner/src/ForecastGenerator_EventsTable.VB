Imports System.Data.OleDb
Imports System.Data
Imports System.Math
Imports System.Collections
Imports BrasaZa.DatabaseClasses
Imports FPLibClassLib.Util
Imports FPLibClassLib.frnUtilities
Imports NorteVo.Globals


Partial Public Class ForecastGenerator



    '##############################################################################
    '##############################################################################
    '**********      ROUTINES TO DROP AND REBUILD EVENT TABLES        **************
    '**********      USED WHEN REDEFINING STAGING DATA LAYOUT         **************
    '##############################################################################
    '##############################################################################
    Public Sub DropAndRecreateEventsTable()
        Dim ErrorMsg As String
        Dim SQL As String = ""
        ErrorMsg = ""


        Dim ManagerError As String
        ManagerError = ""

        If Def Is Nothing Then
            Exit Sub
        End If

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in DropAndRecreateEventsTable()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            If ForecastDBI.DoesTableExist(Def.Id & "_EVENTS") Then
                SQL = "DROP TABLE " & Def.Id & "_EVENTS"
                Log &= vbNewLine & "Executing in DropAndRecreateEventsTable: " & SQL & vbNewLine
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMsg)
                If ErrorMsg Is Nothing Then
                    ErrorMsg = ""
                End If
                If ErrorMsg.Trim <> "" Then
                    Log &= vbNewLine & "Errors: " & ErrorMsg & vbNewLine
                    bsMessageBox(ErrorMsg, , , "Errors")
                End If
            End If
            BuildEventsTable()
        Catch ex As Exception
            Log &= vbNewLine & "Exception in DropAndRecreateEventsTable()" & vbNewLine
            Log &= "     " & ex.Message
            bsMessageBox(ex.Message)
        End Try

        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

    End Sub

    Public Sub RebuildEventsTable()
        Dim ErrorMsg As String
        Dim SQL As String = ""
        ErrorMsg = ""


        Dim ManagerError As String
        ManagerError = ""

        If Def Is Nothing Then
            Exit Sub
        End If

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in RebuildEventsTable()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            If ForecastDBI.DoesTableExist(Def.Id & "_EVENTS") Then
            Else
                BuildEventsTable()
            End If
        Catch ex As Exception
            Log &= vbNewLine & "Exception in RebuildEventsTable()" & vbNewLine
            Log &= "     " & ex.Message
            bsMessageBox(ex.Message)
        End Try

        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

    End Sub

    Public Sub BuildEventsTable()
        Dim ErrorMsg As String
        Dim SQL As String = ""
        Dim Col As String = ""
        ErrorMsg = ""

        Dim Rows As Integer = 0

        Dim dr As DataRow
        Dim fld As String
        Dim NL As String = vbNewLine

        Dim SourceFieldname As String = ""
        Dim SimpleFieldname As String = ""
        Dim SimpleFieldnameSingleQuote As String = ""
        Dim NumRows As Integer = 0

        Dim ManagerError As String
        ManagerError = ""

        Dim Columns As System.Collections.ArrayList = Nothing
        Dim HorizonDates As String = ""
        Dim I As Integer = 0

        Dim FieldName As String = ""
        If Def Is Nothing Then
            Exit Sub
        End If

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in BuildEventsTable()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            LogSourceDateGroups()
        Catch ex As Exception

        End Try

        Try
            SQL = "CREATE TABLE " & Def.Id & "_EVENTS (" & NL
            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                Dim FileStructureColl As FileStructureCollection
                FileStructureColl = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")

                Dim FS As FileStructure
                For Each DestCol In Def.GroupFields
                    Col = CStr(DestCol)
                    FS = FileStructureColl.ItemData(Col)
                    SQL &= "     " & FS.GetCreateTableDefinition(ForecastDbConnectionObject.ConnectionType) & "," & NL
                Next

                Columns = GetUniqueDateGroupsFromStaging()

                I = 0
                For Each dg In Columns
                    Col = CStr(dg)
                    I += 1

                    SQL &= "     E" & Col & "   DECIMAL(16,4)," & NL
                Next

                Columns = Nothing
                Columns = GetHorizonDates()
                For Each dg In Columns
                    Col = CStr(dg)

                    SQL &= "     E" & Col & "   DECIMAL(16,4)," & NL
                Next

                SQL &= "     " & "RECORD_ID      INTEGER" & NL

                SQL &= ")"


                Log &= vbNewLine & "Executing in BuildEventsTable: " & vbNewLine & SQL
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMsg)
                If ErrorMsg Is Nothing Then
                    ErrorMsg = ""
                End If
                If ErrorMsg.Trim <> "" Then
                    Log &= vbNewLine & "Errors: in BuildEventsTable: " & vbNewLine & "     " & ErrorMsg
                    Throw New Exception(ErrorMsg)
                End If

                'CREATE THE EVENTS GROUPFIELD INDEX
                Try
                    SQL = "CREATE INDEX " & Def.Id & "_EVENTS_GRP_IDX ON " & Def.Id & "_EVENTS(" & Me.GetGroupFieldsForSQL & ")"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMsg)
                Catch ex As Exception

                End Try

                'CREATE THE EVENTS ID INDEX
                Try
                    SQL = "CREATE INDEX " & Def.Id & "_EVENTS_ID_IDX ON " & Def.Id & "_EVENTS(RECORD_ID)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, ErrorMsg)
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            Log &= vbNewLine & "Exception in BuildEventsTable: " & vbNewLine & ex.Message
            bsMessageBox(ex.Message)
        End Try


        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

    End Sub

    Public Function BuildEventsInsertStatementTemplate() As String
        Dim ErrorMsg As String
        Dim SQL As String = ""
        Dim Col As String = ""
        ErrorMsg = ""

        Dim Rows As Integer = 0

        Dim dr As DataRow
        Dim fld As String
        Dim NL As String = vbNewLine

        Dim SourceFieldname As String = ""
        Dim SimpleFieldname As String = ""
        Dim SimpleFieldnameSingleQuote As String = ""
        Dim NumRows As Integer = 0

        Dim ManagerError As String
        ManagerError = ""

        Dim Columns As System.Collections.ArrayList = Nothing
        Dim HorizonDates As String = ""
        Dim I As Integer = 0

        Dim FieldName As String = ""
        Dim FirstPass As Boolean = True
        Dim NextLinePrefix As String = ""
        Columns = New System.Collections.ArrayList

        If Def Is Nothing Then
            Return ""
        End If

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in BuildEventsInsertStatementTemplate()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            SQL = "INSERT INTO  " & Def.Id & "_EVENTS (" & NL
            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                Dim FileStructureColl As FileStructureCollection
                FileStructureColl = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")
                Dim FS As FileStructure
                For Each DestCol In Def.GroupFields
                    Col = CStr(DestCol)
                    If FirstPass Then
                        NextLinePrefix = ""
                        FirstPass = False
                    Else
                        NextLinePrefix = "     ,"
                    End If

                    FS = FileStructureColl.ItemData(Col)
                    SQL &= NextLinePrefix & FS.SimpleColumnName & NL
                Next
                If Def.GroupFields.Count = 1 Then
                    NextLinePrefix = "     ,"
                End If

                ' ADD THE EXPANDED UPPER HEADERS

                Columns = GetUniqueDateGroupsFromStaging()

                I = 0
                For Each dg In Columns
                    Col = CStr(dg)
                    I += 1

                    SQL &= NextLinePrefix & "E" & Col & NL
                Next

                ' ADD THE HORIZON OTHERS

                Columns = Nothing
                Columns = GetHorizonDates()
                For Each dg In Columns
                    Col = CStr(dg)

                    SQL &= NextLinePrefix & "E" & Col & NL
                Next


                SQL &= NextLinePrefix & "RECORD_ID" & NL

                SQL &= ")"

                Log &= vbNewLine & "Generated in BuildEventsInsertStatementTemplate()" & NL & "     " & SQL & NL

            End If
        Catch ex As Exception
            Log &= vbNewLine & "Exception in BuildEventsInsertStatementTemplate()" & NL & "     " & ex.Message & NL
            bsMessageBox(ex.Message)
        End Try

        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

        Return SQL

    End Function

    Public Function GetAllEventsFields() As System.Collections.ArrayList
        Dim FirstPass As Boolean = True
        Dim NextLinePrefix As String = ""
        Dim Col As String = ""
        Dim SDBTypes As System.Collections.ArrayList
        SDBTypes = Nothing
        Dim ae As System.Collections.ArrayList
        ae = New System.Collections.ArrayList

        Try

            For Each Col In Def.GroupFields
                ae.Add(Col)
            Next

            Col = ""


            Dim DBTypes As System.Collections.ArrayList
            DBTypes = GetEventsDataFields()

            For Each Col In DBTypes
                ae.Add(Col)
            Next

            ae.Add("RECORD_ID")


        Catch ex As Exception

        End Try
        Return ae
    End Function

    Public Function GetEventsDataFields() As System.Collections.ArrayList
        Dim ErrorMsg As String
        Dim SQL As String = ""
        Dim Col As String = ""
        ErrorMsg = ""

        Dim Rows As Integer = 0

        Dim dr As DataRow
        Dim fld As String
        Dim NL As String = vbNewLine

        Dim SourceFieldname As String = ""
        Dim SimpleFieldname As String = ""
        Dim SimpleFieldnameSingleQuote As String = ""
        Dim NumRows As Integer = 0

        Dim ManagerError As String
        ManagerError = ""

        Dim Columns As System.Collections.ArrayList
        Columns = New System.Collections.ArrayList
        Dim ReturnedDBTypes As System.Collections.ArrayList
        ReturnedDBTypes = New System.Collections.ArrayList
        Dim HorizonDates As String = ""
        Dim I As Integer = 0
        Dim Ii As Integer = 0
        Dim FieldName As String = ""
        Dim FirstPass As Boolean = True
        Dim NextLinePrefix As String = ""
        Try


            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                Columns = GetUniqueDateGroupsFromStaging()

                I = 0
                For Each dg In Columns
                    Col = CStr(dg)
                    I += 1
                    ReturnedDBTypes.Add("E" & Col)
                Next

                ' ADD THE HORIZON OTHERS

                Columns = Nothing
                Columns = GetHorizonDates()
                For Each dg In Columns
                    Col = CStr(dg)

                    ReturnedDBTypes.Add("E" & Col)
                Next

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message)
        End Try

        Return ReturnedDBTypes
    End Function

    Public Sub SyncronizeEventsTable()
        Dim ErrorMsg As String
        Dim Col As String = ""
        Dim Columns As System.Collections.ArrayList = Nothing

        Dim SQL As String = ""
        ErrorMsg = ""

        Dim fs As FileStructure
        Dim ac As FileStructureCollection


        Dim ManagerError As String
        Dim counter As Integer = -1

        Dim FoundIt As Boolean = False
        Dim str5 As String = ""
        ManagerError = ""


        Try
            ac = ForecastDBI.GetTableSchema(Def.Id & "_EVENTS")
            Columns = Me.GetEventsDataFields
            If Columns IsNot Nothing Then
                For Each Col In Columns
                    fs = ac.GetBySimpleColumnName(Col)
                    If fs Is Nothing Then
                        ' ADD IT
                        SQL = "ALTER TABLE " & Def.Id & "_EVENTS ADD " & Col & " DECIMAL(16,4)"
                        ForecastDBI.RunNonQuery(ForecastDbConnectionObject, SQL, 1800, ManagerError)
                    End If
                Next
            End If

            ac = ForecastDBI.GetTableSchema(Def.Id & "_EVENTS")
            Columns = Me.GetAllEventsFields

            If ac IsNot Nothing Then
                For Each fs In ac
                    FoundIt = False
                    For Each Col In Columns
                        If fs.SimpleColumnName.ToUpper = Col.ToUpper Then
                            FoundIt = True
                            Exit For
                        End If
                    Next

                    If Not FoundIt Then
                        ' IT IS IN EVENTS BUT NOT IN DEFINITION, DELETE IT
                        SQL = "ALTER TABLE " & Def.Id & "_EVENTS DROP COLUMN " & fs.SimpleColumnName
                        ForecastDBI.RunNonQuery(ForecastDbConnectionObject, SQL, 1800, ManagerError)
                    End If
                Next
            End If


        Catch ex As Exception
        End Try


    End Sub

    Public Function GetAllEventsData() As DataTable
        Dim ErrorMsg As String
        Dim SQL As String = ""
        Dim dt As DataTable
        dt = Nothing
        ErrorMsg = ""

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in GetEventsData()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If


        Try

            SQL = "SELECT " & BuildEventsFieldListForSQL() & " FROM " & Def.Id & "_EVENTS "
            dt = Me.ForecastDBI.RunQuery(SQL, 1800, ErrorMsg)
            If dt IsNot Nothing Then
                dt.TableName = "EVENTS"
            End If


        Catch ex As Exception
            Log &= vbNewLine & "Exception in GetEventsData(): " & vbNewLine & "     " & ex.Message
            dt = Nothing
            Throw ex
        End Try

        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

        Return dt
    End Function

    Public Function GetEventsDataFiltered(ByVal WHEREClause As String, ByVal CreateIfNotExists As Boolean, ByVal BasedOnHistoryRecordId As Integer) As DataTable
        Dim ErrorMsg As String
        Dim SQL As String = ""
        Dim dt As DataTable
        dt = Nothing
        ErrorMsg = ""

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in GetEventsDataFiltered()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If


        Try

            SQL = "SELECT " & BuildEventsFieldListForSQL() & " FROM " & Def.Id & "_EVENTS "
            SQL &= WHEREClause

            dt = ForecastDBI.RunQuery(SQL, 1800, ErrorMsg)

            If dt Is Nothing Then
                dt = New DataTable("EVENTS")
            End If

            If dt IsNot Nothing Then
                dt.TableName = "EVENTS"
                If dt.Rows.Count = 0 Then
                    If CreateIfNotExists Then
                        CreateEventRecord(BasedOnHistoryRecordId)

                        ' NOW THAT WE CREATED THE GOOSE, RERUN THE QUERY

                        dt = ForecastDBI.RunQuery(SQL, 1800, ErrorMsg)
                        If dt IsNot Nothing Then
                            dt.TableName = "EVENTS"
                        End If


                    End If
                End If
            End If
        Catch ex As Exception
            Log &= vbNewLine & "Exception in GetEventsDataFiltered(): " & vbNewLine & "     " & ex.Message
            dt = Nothing
            Throw ex
        End Try

        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

        Return dt

    End Function

    Public Function GetEventsDataMultiple(ByVal WHEREClause As String, ByVal CreateIfNotExists As Boolean) As DataTable
        'THIS VERSION DOES THE +GXXXX INSERT ROUTINE - generates an event record for all possible history records
        '   that satisfy the where clause.  This should only be done at creation so the program will only create
        '   events records if no events records exist for a given where clause.
        ' Versus GetEventsDataFiltered

        Dim ErrorMsg As String
        Dim SQL As String = ""
        Dim SQLHist As String = ""
        Dim dt As DataTable
        dt = Nothing
        ErrorMsg = ""
        Dim dr As DataRow

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in GetEventsDataMultiple()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If


        Try

            SQL = "SELECT " & BuildEventsFieldListForSQL() & " FROM " & Def.Id & "_EVENTS "
            SQL &= WHEREClause

            dt = ForecastDBI.RunQuery(SQL, 1800, ErrorMsg)
            If dt IsNot Nothing Then
                dt.TableName = "EVENTS"
                If dt.Rows.Count = 0 Then
                    If CreateIfNotExists Then
                        ' NEED TO GET THE CURRENT HISTORY RECORDID FOR INITIALITZATION
                        SQLHist = "SELECT RECORD_ID FROM " & Me.Def.Id & "_HISTORY "
                        SQLHist &= WHEREClause
                        dt = Nothing
                        dt = ForecastDBI.RunQuery(SQLHist, 1800, ErrorMsg)
                        If dt IsNot Nothing Then

                            For Each dr In dt.Rows
                                If Not IsDBNull(dr("RECORD_ID")) Then
                                    CreateEventRecord(CInt(dr("RECORD_ID")))
                                End If
                            Next
                        End If

                        ' NOW THAT WE CREATED THE GOOSE, RERUN THE QUERY

                        dt = Nothing

                        dt = ForecastDBI.RunQuery(SQL, 1800, ErrorMsg)
                        dt.TableName = "EVENTS"

                    End If
                End If
            End If
        Catch ex As Exception
            Log &= vbNewLine & "Exception in GetEventsDataMultiple(): " & vbNewLine & "     " & ex.Message
            dt = Nothing
            Throw ex
        End Try

        Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

        Return dt
    End Function

    Public Function ClearEventsData(ByVal EventsWHERE As String, ByVal ShowError As Boolean) As String
        'Clears all event data in the events table using where clause
        'Does not return a datatable
        Dim SQL As String = ""
        Dim ErrorMsg As String = ""
        Dim rec_ct As Integer = 0
        Try

            SQL = ""
            SQL &= "DELETE FROM " & Def.Id & "_EVENTS "
            SQL = SQL & EventsWHERE
            rec_ct = Me.ForecastDBI.RunNonQuery(ForecastDbConnectionObject, SQL, 1800, ErrorMsg)
            If ErrorMsg Is Nothing Then
                ErrorMsg = ""
            End If
            If ErrorMsg.Trim <> "" Then
                If ShowError = True Then
                    bsMessageBox(ErrorMsg, , , "Error")
                End If
            End If

        Catch ex As Exception
            If ShowError = True Then
                bsMessageBox(ex.Message, , , "Error")
            End If
        End Try

        Return ErrorMsg

    End Function

    Public Function BuildEventsFieldListForSQL() As String
        Dim Col As String = ""
        Dim ea As System.Collections.ArrayList
        ea = Nothing
        Dim FirstPass As Boolean = True
        Dim NextLinePrefix As String = ""
        Dim Csv As String = ""
        Dim ReturnedDBTypes As System.Collections.ArrayList
        Try
            FirstPass = True
            NextLinePrefix = ""
            Csv = ""

            For Each Col In Def.GroupFields
                If FirstPass Then
                    FirstPass = False
                    NextLinePrefix = ""
                Else
                    NextLinePrefix = ", "
                End If
                Csv &= NextLinePrefix & Col
            Next
            If Def.GroupFields.Count = 1 Then
                NextLinePrefix = ", "
            End If


            Col = ""


            ReturnedDBTypes = GetEventsDataFields()

            For Each Col In ReturnedDBTypes
                Csv &= NextLinePrefix & Col
            Next

            Csv &= NextLinePrefix & "RECORD_ID"

        Catch ex As Exception

        End Try

        Return Csv

    End Function

    Public Function BuildEventDataFieldsForSQL(ByRef EventFieldsArray As System.Collections.ArrayList) As String

        Dim Col As String = ""
        Dim FirstPass As Boolean = True
        Dim NextLinePrefix As String = ""
        Dim Csv As String = ""

        EventFieldsArray = GetEventsDataFields()

        FirstPass = True
        For Each Col In EventFieldsArray
            If FirstPass Then
                FirstPass = False
                NextLinePrefix = ""
            Else
                NextLinePrefix = ", "
            End If
            Csv &= NextLinePrefix & Col
        Next

        Return Csv

    End Function

    Public Sub SyncronizeEventsWithHistory(ByVal WHEREClause As String)
        Dim SQLHistory As String = ""
        Dim SQLEvents As String = ""
        Dim ds As DataTable = Nothing
        Dim de As DataTable = Nothing
        Dim ErrorMsg As String = ""
        Dim GroupField As String
        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim str3 As String = ""

        Dim SimpleCol As New FileStructure
        Dim HistoryId As Integer
        Dim EventsId As Integer = 0
        Dim RecsUpdated As Integer = 0
        Dim NumRecs As Integer = 0
        Dim PercentComplete As Integer = 0

        If IsForecastDatabaseOpen() = False Then
            Log &= vbNewLine & "Forecast database is not open in SyncronizeEventsWithHistory()" & vbNewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try

            Dim dr As DataRow
            Dim GotOne As Boolean = True
            str1 = ""

            SQLHistory = "SELECT "
            For Each GroupField In Def.GroupFields
                If GotOne Then
                    GotOne = False
                    str1 = ""
                Else
                    str1 = ", "
                End If
                SQLHistory &= str1 & GroupField
            Next
            If Def.GroupFields.Count = 1 Then
                str1 = ", "
            End If
            SQLHistory &= str1 & "RECORD_ID"
            SQLHistory &= " FROM " & Def.Id & "_HISTORY "
            SQLHistory &= WHEREClause

            ds = ForecastDBI.RunQuery(SQLHistory, 1800, ErrorMsg)
            If ds IsNot Nothing Then
                ds.TableName = "HISTORY"
                NumRecs = ds.Rows.Count
                For Each dr In ds.Rows
                    RecsUpdated += 1
                    HistoryId = CInt(dr("RECORD_ID"))

                    ' GET THE EVENTS RECORD CORRESPONDING TO WHAT'S IN EVENTS
                    GotOne = True
                    str1 = ""
                    str3 = " WHERE "
                    For Each GroupField In Def.GroupFields
                        If GotOne Then
                            GotOne = False
                            str1 = ""
                        Else
                            str1 = " AND "
                        End If
                        str2 = ""
                        If Not IsDBNull(dr(GroupField)) Then
                            str2 = dr(GroupField).ToString
                            str2 = SimpleCol.PrepForSQL(str2, dr(GroupField).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        Else
                            str2 = "NULL"
                        End If

                        str3 &= str1 & "(" & GroupField & " = " & str2 & ")"
                    Next
                    SQLEvents = "SELECT RECORD_ID FROM " & Def.Id & "_EVENTS"
                    SQLEvents &= str3
                    de = ForecastDBI.RunQuery(SQLEvents, 1800, ErrorMsg)
                    If de Is Nothing Then
                        de = New DataTable
                    End If
                    de.TableName = "EVENT"
                    If de.Rows.Count = 0 Then
                        ' NEED TO CREATE ONE
                        CreateEventRecord(HistoryId)
                    Else
                        ' CHECK THE RECORD_ID
                        EventsId = CInt(de.Rows(0)("RECORD_ID"))
                        If EventsId <> HistoryId Then
                            ' UPDATE IT TO CORRECT THE ID
                            UpdateEventRecordId(str3, HistoryId, Log)
                        End If
                    End If

                    PercentComplete = CInt((RecsUpdated / NumRecs) * 100)

                    RaiseEvent ProgressEvent(PercentComplete, "Syncronizing Events")

                Next
            End If

        Catch ex As Exception
            Log &= vbNewLine & "Exception in SyncronizeEventsWithHistory(): " & vbNewLine & "     " & ex.Message
            ds = Nothing
            Throw ex
        End Try

    End Sub

End Class
