Option Strict Off

Imports System.Data
Imports System.Data.Common
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports NorteVo.Globals
Imports System.Text

Partial Public Class ForecastGeneratorRw


#Region " Forecast Data Retrieval Functions "
    Public Function GetForecastCustomerList(ByVal WHEREClause As String) As ArrayList
        Dim rec As DataRow = Nothing
        Dim RecTable As DataTable = Nothing

        Dim Errors As String = ""
        Dim SQL As String = ""

        Dim ReturnArray As ArrayList = New ArrayList
        Dim fs As New FileStructure

        Try
            SQL = "SELECT " & fs.WrapColumnNameForSQL(Def.CustomerIdField, m_ConnObject.ConnectionType) & " FROM " & Def.Id & "_FORECAST "
            If WHEREClause Is Nothing Then WHEREClause = ""
            If WHEREClause.Trim <> "" Then
                If Not WHEREClause.TrimStart().ToUpper.StartsWith("WHERE") Then
                    SQL &= "WHERE " & WHEREClause
                Else
                    SQL &= WHEREClause
                End If
            End If

            SQL &= " GROUP BY " & fs.WrapColumnNameForSQL(Def.CustomerIdField, m_ConnObject.ConnectionType)
            RecTable = ForecastDBI.RunQuery(SQL, 240, Errors)
            If RecTable IsNot Nothing Then
                For Each rec In RecTable.Rows
                    If Not (IsDBNull(rec(Def.CustomerIdField))) Then ReturnArray.Add(rec(Def.CustomerIdField))
                Next

            End If
        Catch ex As Exception
            Throw
        Finally
            If RecTable IsNot Nothing Then
                RecTable.Dispose()
                RecTable = Nothing
            End If
            rec = Nothing
        End Try

        Return ReturnArray
    End Function

    Public Function GetLatestHistoryDate(ByVal WHEREClause As String) As DateTime
        Dim ReturnDate As DateTime = Nothing
        Dim Errors As String = ""
        Dim SQL As String = ""
        Dim TempVar As String = ""

        Try
            If WHEREClause Is Nothing Then WHEREClause = ""

            SQL = ""
            SQL &= "SELECT MAX(BSDP_DATE_GROUPING) As MAXDATE FROM " & Def.Id & "_FORECAST "

            If WHEREClause.Trim <> "" Then
                TempVar = WHEREClause
                TempVar = TempVar.TrimStart
                If Not TempVar.ToUpper.StartsWith("WHERE") Then
                    WHEREClause = "WHERE (" & WHEREClause & ")"
                End If
                WHEREClause &= " AND (DATA_TYPE = " & prep(HISTORY_NAME) & ")"
            Else
                WHEREClause = "WHERE (DATA_TYPE = " & prep(HISTORY_NAME) & ")"
            End If

            SQL &= WHEREClause
            ReturnDate = CDate(ForecastDBI.RunQueryGetSingleRowValue(SQL, "MAXDATE", 240, Errors))

        Catch ex As Exception
        End Try

        Return ReturnDate
    End Function

    Public Function GetForecastDataForEditor(ByVal WHEREClause As String, ByRef Errors As String) As DataTable
        Const FirstString As String = "SELECT RECORD_ID As PK__RECORD_ID, RECORD_ID As RECORDID, DATA_TYPE As DATATYPE, USERNAME As USERNAME, DATE_MODIFIED As DATEMODIFIED"
        Dim SQL As String = ""
        Dim LeadComma As String
        Dim FirstLeadComma As Boolean
        Dim TempVar As String

        Dim ReturnTable As DataTable = Nothing

        Dim GroupField As String

        LeadComma = ","
        FirstLeadComma = True
        GroupField = ""
        TempVar = ""

        Dim fs As New FileStructure

        Try
            If Def.SalesUnitsField Is Nothing Then Def.SalesUnitsField = ""
            If Def.SalesDollarsField Is Nothing Then Def.SalesDollarsField = "None"
            If Def.SalesCostField Is Nothing Then Def.SalesCostField = "None"
            If Def.SalesDollarsField.Trim = "" Then Def.SalesDollarsField = "None"
            If Def.SalesCostField.Trim = "" Then Def.SalesCostField = "None"

            SQL = FirstString ' always start out with our default things displayed

            For Each GroupField In Def.GroupFields
                If GroupField.ToUpper = Def.CustomerIdField.ToUpper Then
                    SQL &= LeadComma & fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & " As CUSTOMERID" & mNL
                ElseIf GroupField.ToUpper = Def.ProductIdField.ToUpper Then
                    SQL &= LeadComma & fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & " As PRODUCTID" & mNL
                Else
                    SQL &= LeadComma & fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & " As " & fs.WrapColumnNameForSQL(GroupField.ToUpper, m_ConnObject.ConnectionType) & mNL
                End If
            Next

            SQL &= LeadComma & "BSDP_DATE_GROUPING As " & "DATEBUCKET" & mNL

            If Def.SalesDollarsField <> "None" Then
                SQL &= LeadComma & fs.WrapColumnNameForSQL(Def.SalesDollarsField, m_ConnObject.ConnectionType) & " As DOLLARS" & mNL
            End If

            SQL &= LeadComma & fs.WrapColumnNameForSQL(Def.SalesUnitsField, m_ConnObject.ConnectionType) & " As UNITS" & mNL

            If Def.SalesCostField <> "None" Then
                SQL &= LeadComma & fs.WrapColumnNameForSQL(Def.SalesCostField, m_ConnObject.ConnectionType) & " As COST" & mNL
            End If

            SQL &= " FROM " & Def.Id & "_FORECAST"

            If WHEREClause Is Nothing Then WHEREClause = ""
            If WHEREClause.Trim <> "" Then
                SQL &= " "
                SQL &= WHEREClause & mNL
                SQL &= " AND (DATA_TYPE <> 'Event')"
            Else
                SQL &= " WHERE (DATA_TYPE <> 'Event')"
            End If

            FirstLeadComma = True
            LeadComma = ""
            SQL &= " ORDER BY "
            For Each GroupField In Def.GroupFields
                If FirstLeadComma Then
                    FirstLeadComma = False
                    LeadComma = ""
                Else
                    LeadComma = ","
                End If
                SQL &= LeadComma & fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType) & mNL
            Next
            If Def.GroupFields.Count = 1 Then
                LeadComma = ","
            End If

            SQL &= LeadComma & "BSDP_DATE_GROUPING"
            SQL &= ",DATA_TYPE"

            ReturnTable = ForecastDBI.RunQuery(SQL, 1800, TempVar)

            If TempVar Is Nothing Then TempVar = ""
            Errors = TempVar

        Catch ex As Exception

            ReturnTable = Nothing
            Errors = ex.Message
        End Try

        Return ReturnTable

    End Function

#End Region

#Region " Forecast Data Delete & Insert Functions "

    Public Function GetForecastRecordId(ByVal WHEREClause As String) As Integer
        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim RecTable As DataTable = Nothing
        Dim rtrn As Integer = 0

        If Not IsForecastDatabaseOpen() Then
            Throw New Exception("Forecast database is not open")
        End If

        Try
            SQL = "SELECT RECORD_ID FROM " & Def.Id & "_FORECAST "
            SQL &= WHEREClause
            Log &= vbCrLf & "Generated in GetForecastRecordId(): " & vbCrLf & SQL
            RecTable = ForecastDBI.RunQuery(SQL, 1800, Errors)
            If RecTable IsNot Nothing Then
                If RecTable.Rows.Count > 0 Then
                    If Not IsDBNull(RecTable.Rows(0)("RECORD_ID")) Then rtrn = CInt(RecTable.Rows(0)("RECORD_ID"))
                End If
            End If
        Catch ex As Exception
            Log &= vbCrLf & "Exception in GetForecastRecordId(): " & vbCrLf & "     " & ex.Message
            RecTable = Nothing
            Throw ex
        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

        Return rtrn
    End Function

    Public Function GetForecastModelLogHash(ByVal TableName As String) As System.Collections.Hashtable
        Dim SQL As String = ""
        Dim rec As DataRow = Nothing
        Dim RecTable As DataTable = Nothing
        Dim Errors As String = ""
        Dim rtrn As New System.Collections.Hashtable
        Dim RecordId As Integer = 0
        Dim ModelLog As String = ""

        If Not IsForecastDatabaseOpen() Then
            Throw New Exception("Forecast database is not open")
        End If

        Try
            SQL = "SELECT RECORD_ID, MODEL_LOG"
            SQL &= " FROM " & TableName
            Log &= vbCrLf & "Generated in GetForecastModelLogHash(): " & vbCrLf & SQL
            RecTable = ForecastDBI.RunQuery(SQL, 1800, Errors)
            If RecTable IsNot Nothing Then
                For Each rec In RecTable.Rows
                    RecordId = -1
                    ModelLog = ""
                    If Not IsDBNull(rec("RECORD_ID")) Then RecordId = CInt(rec("RECORD_ID"))
                    If Not IsDBNull(rec("MODEL_LOG")) Then ModelLog = rec("MODEL_LOG")
                    If rtrn(RecordId) Is Nothing Then rtrn.Add(RecordId, ModelLog)
                Next
            End If

        Catch ex As Exception
            Log &= vbCrLf & "Exception in GetForecastModelLogHash(): " & vbCrLf & "     " & ex.Message
            RecTable = Nothing
            Throw ex
        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

        Return rtrn
    End Function

    Public Function ClearForecastData(ByVal ForecastWHERE As String, ByVal ShowError As Boolean) As String
        Dim SQL As String = ""
        Dim TempVar As String = ""
        Dim Res As Integer = 0

        Try
            If ForecastWHERE Is Nothing Then
                ForecastWHERE = ""
            End If
            If ForecastWHERE.Trim = "" Then
                Throw New Exception("ClearForecastData() function must receive a valid conditional statement")
            End If

            SQL = ""
            SQL &= "DELETE FROM " & Def.Id & "_FORECAST "
            SQL &= ForecastWHERE
            SQL &= " AND (DATA_TYPE <> 'Event')"
            Res = ForecastDBI.RunNonQuery(m_ConnObject, SQL, 1800, TempVar)

            If TempVar Is Nothing Then TempVar = ""
            If TempVar.Trim <> "" Then
                If ShowError Then bsMessageBox(TempVar, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If
        Catch ex As Exception
            TempVar = ex.Message
            If ShowError Then bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return TempVar
    End Function

    Public Function ClearEventsData(ByVal EventsWHERE As String, ByVal ShowError As Boolean) As String
        Dim SQL As String = ""
        Dim TempVar As String = ""
        Dim Res As Integer = 0

        Try
            If EventsWHERE Is Nothing Then
                EventsWHERE = ""
            End If
            If EventsWHERE.Trim = "" Then
                EventsWHERE = "WHERE (DATA_TYPE = 'Event')"
            End If

            SQL = ""
            SQL &= "DELETE FROM " & Def.Id & "_FORECAST "
            SQL &= EventsWHERE
            Res = ForecastDBI.RunNonQuery(m_ConnObject, SQL, 1800, TempVar)

            If TempVar Is Nothing Then TempVar = ""
            If TempVar.Trim <> "" Then
                If ShowError Then bsMessageBox(TempVar, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If
        Catch ex As Exception
            TempVar = ex.Message
            If ShowError Then bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return TempVar
    End Function

    Public Sub AddMissingEventRows(ByVal ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal GroupWHERE As String)
        Dim GroupField As String = ""
        Dim ExistSql As String = ""
        Dim LeadComma As String = ""
        Dim MsgText As String = ""
        Dim TmpDate As DateTime
        Dim DateArray As ArrayList

        Dim RecTable As DataTable = Nothing
        Dim rec As DataRow = Nothing
        Dim dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow = Nothing

        Dim RowCnt As Integer = 0
        Dim TotalRowCnt As Integer
        Dim i As Integer = 0

        Dim FirstValKeys As Boolean = True

        Dim ValueArrayIndex As Integer

        Dim TempVar As String = ""
        Dim GroupKey As String = ""
        Dim InsertSql As String = ""
        Dim InsertSqlFirst As String = ""
        Dim InsertValuesSql As New StringBuilder
        Dim InsertAllRowsSql As New StringBuilder
        Dim ExistGroupValue As String = ""
        Dim RecordsPerTransaction As Integer
        Dim ValueCount As Integer = 0
        Dim IsFirstValueRow As Boolean = True
        Dim ValueRowSeparator As String = ""
        Dim ExistGroupKeys As New Hashtable
        Dim GroupKeys As New Hashtable
        Dim tGroupKey As String = ""
        Dim fs As New FileStructure
        Dim fsc As FileStructureCollection

        Try
            RecordsPerTransaction = m_ConnObject.DefaultRowsPerTransaction
            If RecordsPerTransaction <= 0 Then RecordsPerTransaction = ROWS_PER_TRANS_DEFAULT

            fsc = ForecastDBI.GetTableSchema(Def.Id & "_FORECAST")

            DateArray = BuildDateArray(FromDate, ToDate)

            'Setup the query - get everything we've got from the grid to determine which keys already exist..
            ExistSql = "SELECT "

            FirstValKeys = True
            LeadComma = ""
            For Each GroupField In Def.GroupFields
                If FirstValKeys Then
                    FirstValKeys = False
                Else
                    LeadComma = ", "
                End If
                ExistSql &= LeadComma & fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType)
            Next
            If Def.GroupFields.Count > 0 Then LeadComma = ", "
            ExistSql &= LeadComma & "BSDP_DATE_GROUPING"

            ExistSql &= " FROM " & Def.Id & "_FORECAST"

            If GroupWHERE Is Nothing Then GroupWHERE = ""
            If GroupWHERE.Trim <> "" Then
                ExistSql &= " WHERE (" & GroupWHERE & ")"
                ExistSql &= " AND (DATA_TYPE = 'Event')"
            Else
                ExistSql &= " WHERE (DATA_TYPE = 'Event')"
            End If

            RecTable = ForecastDBI.RunQuery(ExistSql, 240, MsgText)

            'Build the hash key for the group key..
            If RecTable IsNot Nothing Then
                For Each rec In RecTable.Rows
                    ExistGroupValue = BuildDataRowGroupKeyLowestLevelByDate(rec)
                    If ExistGroupKeys(ExistGroupValue) Is Nothing Then
                        ExistGroupKeys.Add(ExistGroupValue, 0)
                    End If
                Next
            End If

            'Build the insert statement
            '   first, build the insert part first-------
            InsertValuesSql.Length = 0
            TempVar = ""

            InsertValuesSql.Append("INSERT INTO ")
            InsertValuesSql.Append(Def.Id)
            InsertValuesSql.Append("_FORECAST(")
            FirstValKeys = True
            LeadComma = ""
            For Each GroupField In Me.Def.GroupFields
                If FirstValKeys Then
                    FirstValKeys = False
                Else
                    LeadComma = ", "
                End If
                InsertValuesSql.Append(LeadComma)
                InsertValuesSql.Append(fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType))
            Next
            If Def.GroupFields.Count > 0 Then LeadComma = ", "
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("BSDP_JUL_DATE_GROUPING")
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("BSDP_DATE_GROUPING")
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("DATA_TYPE")
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("RECORD_ID")
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("USERNAME")
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("DATE_MODIFIED")
            InsertValuesSql.Append(LeadComma)
            InsertValuesSql.Append("EVENT_ID")
            InsertValuesSql.Append(")")

            InsertSqlFirst = InsertValuesSql.ToString

            TotalRowCnt = ds.RowCount

            'Now, for the first data set, get all our date array values in addition to the lowest level group data to try and find a matching
            'existing row from the view data given UP ABOVE...
            For i = 0 To ds.RowCount - 1
                dsr = ds(i)
                GroupKey = Me.BuildGroupKey(dsr)
                If GroupKeys(GroupKey) Is Nothing Then
                    GroupKeys.Add(GroupKey, 0)
                    For Each TmpDate In DateArray
                        ExistGroupValue = GroupKey & Format(TmpDate, "yyyyMMdd")
                        If ExistGroupKeys(ExistGroupValue) Is Nothing Then
                            'We found a 'significant' change and need to insert a row to cover this date..
                            ExistGroupKeys.Add(ExistGroupValue, 0)  'this is just a sneaky way to skip extra dates that are
                            'already present in the table but just not present in the spreadsheet grid above..
                            InsertValuesSql.Length = 0
                            TempVar = ""
                            FirstValKeys = True
                            LeadComma = ""
                            For Each GroupField In Me.Def.GroupFields
                                tGroupKey = GroupField

                                fs = fsc.GetBySimpleColumnName(tGroupKey)

                                GroupField = GroupField.ToUpper
                                If GroupField = Me.Def.CustomerIdField.ToUpper Then GroupField = "CUSTOMERID"
                                If GroupField = Me.Def.ProductIdField.ToUpper Then GroupField = "PRODUCTID"
                                If FirstValKeys Then
                                    FirstValKeys = False
                                Else
                                    LeadComma = ", "
                                End If
                                InsertValuesSql.Append(LeadComma)
                                InsertValuesSql.Append(fs.PrepForSQL(dsr.Item(GroupField).ToString, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat))
                            Next
                            If Def.GroupFields.Count > 0 Then LeadComma = ", "
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append(prep(DateTimeToJulian(TmpDate)))
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append(prep(Format(TmpDate, m_ConnObject.DefaultDateFormat)))
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append(prep(EVENT_NAME))
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append(Sequence.NextVal(1).ToString)
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append(prep(m_UserName))
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append(prep(Format(Now(), m_ConnObject.DefaultDateFormat)))
                            InsertValuesSql.Append(LeadComma)
                            InsertValuesSql.Append("0")
                            If m_ConnObject.ConnectionType = ConnectionTypes.MsSql Then
                                If IsFirstValueRow Then
                                    IsFirstValueRow = False
                                    InsertAllRowsSql.Append(InsertSqlFirst & " VALUES(" & InsertValuesSql.ToString & ")")
                                Else
                                    ValueRowSeparator = ", "
                                    InsertAllRowsSql.Append(ValueRowSeparator & "(" & InsertValuesSql.ToString & ")")
                                End If
                            Else
                                InsertAllRowsSql.Append(InsertSqlFirst & " VALUES(" & InsertValuesSql.ToString & "); ")
                            End If
                            ValueCount += 1
                            If ValueCount >= RecordsPerTransaction Then
                                ValueCount = 0
                                InsertSql = InsertAllRowsSql.ToString
                                InsertAllRowsSql.Length = 0
                                IsFirstValueRow = True
                                ValueRowSeparator = ""
                                If InsertSql(InsertSql.Length - 1) = "," Then InsertSql = InsertSql.Substring(0, InsertSql.Length - 1)
                                If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then InsertSql = ForecastDBI.FormatBatchSQLForOracle(InsertSql)
                                RowCnt = Me.ForecastDBI.RunNonQuery(ForecastDB, InsertSql, 240, MsgText)
                                If MsgText IsNot Nothing AndAlso MsgText.Trim <> "" Then Throw New Exception(MsgText)
                            End If

                        End If
                    Next
                End If

                '----------------------------------------------------------------------
                'Status bar logic..
                ValueArrayIndex = Math.Abs((i / TotalRowCnt) * 100)
                RaiseEvent ProgressEvent("Creating Events...", ValueArrayIndex)
                '----------------------------------------------------------------------
            Next

            'Finally, execute the final extra rows that do not exist yet..
            ValueCount = 0
            InsertSql = InsertAllRowsSql.ToString
            InsertAllRowsSql.Length = 0
            IsFirstValueRow = True
            ValueRowSeparator = ""
            If InsertSql Is Nothing Then InsertSql = ""
            If InsertSql.Trim <> "" Then
                If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then InsertSql = ForecastDBI.FormatBatchSQLForOracle(InsertSql)
                RowCnt = Me.ForecastDBI.RunNonQuery(ForecastDB, InsertSql, 240, MsgText)
                If MsgText IsNot Nothing AndAlso MsgText.Trim <> "" Then Throw New Exception(MsgText)
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            RaiseEvent ProgressEvent("", 0)
        End Try

    End Sub

    Private Function BuildGroupKey(ByVal dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow) As String
        'create a uname for this row based on the active grouped fields-------
        'It's factored out of the main processing so that we can either build it from a data set row
        'or from a datarow pulled out of a recordset..
        '-----------------------------------up above and down below...

        Dim GroupField As String = ""
        Dim TempValue As New StringBuilder

        If dsr Is Nothing Then Return ""

        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then GroupField = "CUSTOMERID"
            If GroupField = Def.ProductIdField.ToUpper Then GroupField = "PRODUCTID"
            If dsr.Item(GroupField) IsNot Nothing Then
                TempValue.Append(dsr.Item(GroupField).ToString)
            End If
        Next

        Return TempValue.ToString
    End Function

    ' This function is to build a key from the grid data based on current group by fields.
    ' Use this key to match the key generated with BuildDataRowGroupKeyLowestLevelByDate
    Private Function BuildGridGroupKeyLowestLevelByDate(ByVal dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow) As String
        Dim GroupField As String = ""
        Dim TempValue As String = ""
        Dim UpperGroupField As String = ""

        If dsr Is Nothing Then Return ""

        For Each GroupField In Me.Def.GroupFields
            UpperGroupField = GroupField
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then GroupField = "CUSTOMERID"
            If GroupField = Def.ProductIdField.ToUpper Then GroupField = "PRODUCTID"
            If dsr.Item(GroupField) IsNot Nothing Then
                TempValue += dsr.Item(GroupField).ToString
            End If
        Next

        If dsr.Item("DATEBUCKET") IsNot Nothing Then
            TempValue += Format(dsr.Item("DATEBUCKET"), "yyyyMMdd")
        End If

        Return TempValue
    End Function

    Private Function BuildGroupWHERE(ByVal dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow) As String
        'create a uname for this row based on the active grouped fields-------
        'It's factored out of the main processing so that we can either build it from a data set row
        'or from a datarow pulled out of a recordset..
        '-----------------------------------up above and down below...

        Dim GroupField As String = ""
        Dim GroupWhere As String = ""
        Dim UpperGroupField As String = ""
        Dim FirstWhere As Boolean = True
        Dim LeadingAnd As String = ""
        Dim fs As New FileStructure

        If dsr Is Nothing Then Return ""

        For Each GroupField In Me.Def.GroupFields
            UpperGroupField = GroupField
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then GroupField = "CUSTOMERID"
            If GroupField = Def.ProductIdField.ToUpper Then GroupField = "PRODUCTID"
            If dsr.Item(GroupField) IsNot Nothing Then
                If FirstWhere Then
                    FirstWhere = False
                Else
                    LeadingAnd = " AND "
                End If
                GroupWhere &= LeadingAnd & fs.WrapColumnNameForSQL(UpperGroupField, m_ConnObject.ConnectionType) & " = " & prep(dsr.Item(GroupField).ToString)
            End If
        Next

        If GroupWhere.Trim <> "" Then GroupWhere = "(" & GroupWhere & ")"
        Return GroupWhere
    End Function

    Private Function BuildDataRowGroupKeyLowestLevelByDate(ByVal dr As DataRow) As String
        'Used to build the hash table key based on the groupings in the spreadsheet and the 
        'date bucket found from the sales table based on the form from and to dates-------
        'It's factored out of the main processing so that we can either build it from a data set row
        'or from a datarow pulled out of a recordset..
        '-----------------------------------up above and down below...

        Dim GroupField As String = ""
        Dim KeyValue As String = ""

        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If dr.Item(GroupField) IsNot Nothing Then
                KeyValue &= dr.Item(GroupField).ToString
            End If
        Next

        If Not IsDBNull((dr.Item("BSDP_DATE_GROUPING"))) Then
            KeyValue &= Format(dr.Item("BSDP_DATE_GROUPING"), "yyyyMMdd")
        End If

        Return KeyValue
    End Function

#End Region


End Class
