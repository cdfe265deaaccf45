Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports DevExpress.Utils

Partial Public Class ForecastGenerator
    '========================================================================================
    ' CLASS: ForecastGenerator
    ' Generate Forecast form Definition
    '========================================================================================
#Region " Properties "

#End Region

#Region " Code Generation Methods "
    Public Function BuildWHEREFromDataRow(ByVal dt As DataTable, ByVal Row As DataRow, ByVal BasedOn As WHEREBasedOn) As String
        '----------------------------------------------------------------------------------------
        ' Procedure   : Public Sub BuildWHEREFromDataRow
        ' Description : Builds the where clause for a data row based on criteria of another table
        '               GroupFields or RECORD_ID, order matters!
        ' Parameters  : dt    - Datatable that defines the columns to use to select to-be-deleted
        '                       records
        '               Row   - DataRow with the data to filter on
        '----------------------------------------------------------------------------------------
        Dim RetVal As String = ""
        Dim First As Boolean
        Dim RetStr As String

        First = True
        RetStr = ""
        Dim fs As New FileStructure
        Dim ColName As String
        Dim ColType As String = ""
        Dim ColVal As Object = Nothing
        Dim ColValStr As String = ""
        Dim nl As String = vbCrLf
        Dim Str As String = ""
        Dim col As DataColumn
        Dim ctr As Integer = 0
        Try
            If Not Row Is Nothing Then
                RetVal = ""
                RetVal &= " WHERE "

                If BasedOn = WHEREBasedOn.GroupFields Then
                    First = True
                    RetStr = ""
                    For Each ColName In Me.Def.GroupFields
                        If First Then
                            First = False
                            RetStr = ""
                        Else
                            RetStr = " AND "
                        End If
                        col = dt.Columns(ColName)
                        'column is nothing if a column is removed from a dynamic group
                        If Not col Is Nothing Then
                            ColType = col.DataType.ToString
                        End If

                        ColVal = Row.Item(ColName)
                        If Not ColVal Is Nothing Then
                            ColValStr = ColVal.ToString
                        Else
                            ColValStr = ""
                        End If
                        ColValStr = fs.PrepForSQL(ColValStr, ColType, Me.ForecastDbConnectionObject.ConnectionType)
                        If ColValStr.Trim = "''" Then ColValStr = "NULL"
                        If ColValStr.Trim = "" Then ColValStr = "0"
                        RetVal &= RetStr & "(" & ColName & " = " & ColValStr & ")"
                    Next
                Else
                    'Default to use RECORD_ID
                    ColVal = Row.Item("RECORD_ID")
                    If Not ColVal Is Nothing Then
                        ColValStr = ColVal.ToString
                    Else
                        ColValStr = "-1"
                    End If
                    RetVal &= RetStr & "(RECORD_ID = " & ColValStr & ")"        'order is important
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Errors")
        End Try
        Return RetVal
    End Function

    Public Function UpdateFromGridView(ByVal grid As DevExpress.XtraGrid.Views.Grid.GridView, _
                                            ByVal rowHandle As Integer, _
                                            ByVal WHEREClause As String, _
                                            ByVal UpdateTable As TableToUpdate) As Integer
        'This is used on individual rows only
        'Handles GridView with only one row selected, or current grid row
        'Returns records updated
        '----------------------------------------------------------------------------------------
        ' Procedure   : Public Function UpdateFromGridView
        ' Description : Updates the current record
        ' Parameters  : grid        - The grid being updated
        '               rowHandle   - The row to update
        '               WHEREClause - The filter for the record
        '               UpdateTable - The table to update
        '----------------------------------------------------------------------------------------
        Dim ColName As String
        Dim ColType As String = ""
        Dim ColVal As Object = Nothing
        Dim ColValStr As String = ""
        Dim nl As String = vbCrLf
        Dim Str As String = ""
        Dim First As Boolean = True
        Dim RetVal As Integer = 0
        Dim Message As String = ""
        Dim fs As New FileStructure
        Dim col As DataColumn
        Dim dt As DataTable
        Dim DbColumnName As String = ""
        Dim sqlPre As String
        Dim gridCol As DevExpress.XtraGrid.Columns.GridColumn

        Try
            If Not grid Is Nothing Then
                If Not grid.DataSource Is Nothing Then
                    If TypeOf grid.DataSource Is DataView Then
                        dt = CType(grid.DataSource, DataView).Table
                        'Create the sql first, then if columns have been edited, save them.
                        sqlPre = ""

                        Select Case UpdateTable
                            Case TableToUpdate.MainForecast
                                sqlPre &= "UPDATE " & Me.Def.Id & "_FORECAST "
                            Case TableToUpdate.UpperForecast
                                sqlPre &= "UPDATE " & Me.Def.Id & "_UPLOW_FORECAST "
                                WHEREClause &= " AND (FCST_TYPE_KEY = 'UPPER')"
                            Case TableToUpdate.LowerForecast
                                sqlPre &= "UPDATE " & Me.Def.Id & "_UPLOW_FORECAST "
                                WHEREClause &= " AND (FCST_TYPE_KEY = 'LOWER')"
                            Case TableToUpdate.Events
                                sqlPre &= "UPDATE " & Me.Def.Id & "_EVENTS "
                        End Select
                        sqlPre &= "SET "

                        For Each gridCol In grid.Columns
                            ColName = gridCol.FieldName
                            If ColName = "INFO" Then Continue For

                            If First Then
                                First = False
                                Str = ""
                            Else
                                Str = ", "
                            End If

                            'Handle "extra" fields if no column from forecast W_?_forecast
                            'Extra fields made by user in forecast screen.
                            col = dt.Columns(ColName)
                            If Not col Is Nothing Then
                                ColType = col.DataType.ToString

                            Else
                                If gridCol.DisplayFormat.FormatType = FormatType.Numeric Then
                                    ColType = "SYSTEM.DECIMAL"
                                Else
                                    ColType = "SYSTEM.STRING"
                                End If
                            End If
                            ColVal = grid.GetRowCellValue(rowHandle, ColName)
                            If Not ColVal Is Nothing Then
                                ColValStr = ColVal.ToString
                            Else
                                ColValStr = ""
                            End If
                            ColValStr = fs.PrepForSQL(ColValStr, ColType, Me.ForecastDbConnectionObject.ConnectionType)
                            If ColValStr.Trim = "''" Then ColValStr = "NULL"
                            If ColValStr.Trim = "" Then ColValStr = "0"
                            'Translate Grid name to actual table name
                            DbColumnName = ColName

                            Select Case UpdateTable
                                Case TableToUpdate.MainForecast, TableToUpdate.UpperForecast, TableToUpdate.LowerForecast
                                    DbColumnName = ConvertGridFieldToForecastDbField(DbColumnName)
                                Case TableToUpdate.Events
                            End Select

                            sqlPre &= Str & DbColumnName & " = " & ColValStr & nl

                        Next  'Looping through the columns
                        sqlPre &= " " & WHEREClause  'Order at this point is important
                        RetVal = ForecastDBI.RunNonQuery(Me.ForecastDbConnectionObject, sqlPre, 10, Message)
                        If Message Is Nothing Then Message = ""
                        If Message.Trim <> "" Then
                            NorteVo.Globals.bsMessageBox(Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Errors")
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            'execution will continue
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Errors")
        End Try
        Return RetVal
    End Function

    Public Function UpdateFromGridView(ByVal grid As DevExpress.XtraGrid.Views.Grid.GridView, _
                                            ByVal UpdateTable As TableToUpdate, _
                                            ByRef Log As String) As Integer
        'This will update a grid sent and set the edited cell value to the row
        'it should apply to.
        '----------------------------------------------------------------------------------------
        ' Procedure   : Public Sub UpdateFromGridView
        ' Description : Updates the modified records
        ' Parameters  : grid        - The grid being updated
        '               UpdateTable - The table to update
        '               Log         - Receives update errors
        '----------------------------------------------------------------------------------------

        Dim ColType As String = ""
        Dim ColVal As Object = Nothing
        Dim ColValStr As String = ""
        Dim nl As String = vbCrLf
        Dim Str As String = ""
        Dim First As Boolean = True
        Dim RetVal As Integer = 0
        Dim RetValTotal As Integer = 0
        Dim Message As String = ""
        Dim fs As New FileStructure
        Dim col As DataColumn
        Dim dt As DataTable
        Dim DbColumnName As String = ""
        Dim sqlPre As String
        Dim row As DataRow
        Dim WHEREClause As String = ""
        Dim gridCol As DevExpress.XtraGrid.Columns.GridColumn
        Dim TotalCount As Integer = 0
        Dim CountCtr As Integer = 0
        Dim ProgressPercent As Integer = 0
        Try
            If Not grid Is Nothing Then
                If Not grid.DataSource Is Nothing Then
                    If TypeOf grid.DataSource Is DataView Then
                        dt = CType(grid.DataSource, DataView).Table
                        'Create the sql first, then if columns have been edited, save them.
                        TotalCount = dt.Rows.Count
                        CountCtr = 0
                        For Each row In dt.Rows
                            If row.RowState = DataRowState.Modified Then
                                WHEREClause = BuildWHEREFromDataRow(dt, row, WHEREBasedOn.RecordId)
                                sqlPre = ""

                                Select Case UpdateTable
                                    Case TableToUpdate.MainForecast
                                        sqlPre &= "UPDATE " & Me.Def.Id & "_FORECAST "
                                    Case TableToUpdate.UpperForecast
                                        sqlPre &= "UPDATE " & Me.Def.Id & "_UPLOW_FORECAST "
                                        WHEREClause &= " AND (FCST_TYPE_KEY = 'UPPER')"
                                    Case TableToUpdate.LowerForecast
                                        sqlPre &= "UPDATE " & Me.Def.Id & "_UPLOW_FORECAST "
                                        WHEREClause &= " AND (FCST_TYPE_KEY = 'LOWER')"
                                    Case TableToUpdate.Events
                                        sqlPre &= "UPDATE " & Me.Def.Id & "_EVENTS "
                                End Select
                                sqlPre &= "SET "
                                First = True
                                Str = ""
                                For Each col In dt.Columns
                                    If col.ColumnName <> "INFO" And col.ColumnName <> "ForecastYear" Then
                                        If First Then
                                            First = False
                                            Str = ""
                                        Else
                                            Str = ", "
                                        End If
                                        col = dt.Columns(col.ColumnName)
                                        gridCol = grid.Columns(col.ColumnName)

                                        'Handle "extra" fields if no column from forecast W_?_forecast
                                        'Extra fields made by user in forecast screen.
                                        If Not col Is Nothing Then
                                            ColType = col.DataType.ToString

                                        Else
                                            If gridCol.DisplayFormat.FormatType = FormatType.Numeric Then
                                                ColType = "SYSTEM.DECIMAL"
                                            Else
                                                ColType = "SYSTEM.STRING"
                                            End If
                                        End If
                                        ColVal = row.Item(col.ColumnName)
                                        If Not ColVal Is Nothing Then
                                            ColValStr = ColVal.ToString
                                        Else
                                            ColValStr = ""
                                        End If
                                        ColValStr = fs.PrepForSQL(ColValStr, ColType, Me.ForecastDbConnectionObject.ConnectionType)
                                        If ColValStr.Trim = "''" Then ColValStr = "NULL"
                                        If ColValStr.Trim = "" Then ColValStr = "0"
                                        'Translate Grid name to actual table name
                                        DbColumnName = gridCol.FieldName

                                        Select Case UpdateTable
                                            Case TableToUpdate.MainForecast, TableToUpdate.UpperForecast, TableToUpdate.LowerForecast
                                                DbColumnName = ConvertGridFieldToForecastDbField(DbColumnName)
                                            Case TableToUpdate.Events
                                        End Select

                                        sqlPre &= Str & DbColumnName & " = " & ColValStr & nl
                                    End If
                                Next  'looping through columns

                                sqlPre &= " " & WHEREClause  'Order at this point is important
                                RetVal = ForecastDBI.RunNonQuery(Me.ForecastDbConnectionObject, sqlPre, 10, Message)
                                RetValTotal += RetVal
                                If Message Is Nothing Then Message = ""
                                If Message.Trim <> "" Then
                                    Log &= mNL & "Exception in UpdateFromGridView(): " & mNL & "     " & Message
                                End If
                            End If
                            CountCtr += 1
                            ProgressPercent = CountCtr / TotalCount * 100
                            RaiseEvent ProgressEvent(ProgressPercent, "Saving...")
                        Next  'Looping through the Rows collection
                    End If
                End If
            End If

        Catch ex As Exception
            'execution will continue
            Log &= mNL & "Exception in UpdateFromGridView(): " & mNL & "     " & ex.Message
        End Try
        Return RetValTotal
    End Function

    Public Function UpdateFromDataTable(ByVal dtToSave As DataTable, _
                                            ByVal UpdateTable As TableToUpdate, _
                                            ByVal CurrentMeasure As String, _
                                            ByRef Log As String) As Integer
        'This will update the dataTable sent and saves the rows
        'that have diffs to the def table.
        '----------------------------------------------------------------------------------------
        ' Procedure   : Public Sub UpdateFromDataTable
        ' Description : Updates the current record using the records changed.
        ' Parameters  : dtToSave       - Datatable with the changed rows to save
        '               UpdateTable    - The table to update
        '               CurrentMeasure - The measure the values are shown in
        '               Log            - Receives update errors
        '----------------------------------------------------------------------------------------

        Dim ColType As String = ""
        Dim ColVal As Object = Nothing
        Dim ColValStr As String = ""
        Dim nl As String = vbCrLf
        Dim Str As String = ""
        Dim First As Boolean = True
        Dim RetVal As Integer = 0
        Dim RetValTotal As Integer = 0
        Dim Message As String = ""
        Dim fs As New FileStructure
        Dim col As DataColumn
        Dim DbColumnName As String = ""
        Dim sqlPre As String
        Dim row As DataRow
        Dim WHEREClause As String = ""
        Dim TotalCount As Integer = 0
        Dim CountCtr As Integer = 0
        Dim ProgressPercent As Integer = 0
        Dim dtChanges As DataTable = Nothing

        Try
            Log = ""

            dtChanges = dtToSave.GetChanges
            If CurrentMeasure = "Margin %" Then
                Return 0
            End If
            If Not dtChanges Is Nothing Then
                'Convert dollars to units before saving
                If CurrentMeasure = "Dollars" Then
                    ApplyMeasureConversionDollarsToUnits(dtChanges)
                End If

                TotalCount = dtChanges.Rows.Count
                CountCtr = 0
                For Each row In dtChanges.Rows
                    If row.RowState = DataRowState.Modified Then
                        WHEREClause = BuildWHEREFromDataRow(dtChanges, row, WHEREBasedOn.RecordId)
                        sqlPre = ""

                        Select Case UpdateTable
                            Case TableToUpdate.MainForecast
                                sqlPre &= "UPDATE " & Me.Def.Id & "_FORECAST "
                            Case TableToUpdate.UpperForecast
                                sqlPre &= "UPDATE " & Me.Def.Id & "_UPLOW_FORECAST "
                                WHEREClause &= " AND (FCST_TYPE_KEY = 'UPPER')"
                            Case TableToUpdate.LowerForecast
                                sqlPre &= "UPDATE " & Me.Def.Id & "_UPLOW_FORECAST "
                                WHEREClause &= " AND (FCST_TYPE_KEY = 'LOWER')"
                            Case TableToUpdate.Events
                                sqlPre &= "UPDATE " & Me.Def.Id & "_EVENTS "
                        End Select
                        sqlPre &= "SET "

                        First = True
                        Str = ""
                        For Each col In dtChanges.Columns
                            If col.ColumnName <> "INFO" And col.ColumnName <> "ForecastYear" Then
                                If First Then
                                    First = False
                                    Str = ""
                                Else
                                    Str = ", "
                                End If
                                col = dtChanges.Columns(col.ColumnName)

                                'Handle "extra" fields if no column from forecast W_?_forecast
                                'Extra fields made by user in forecast screen.
                                If Not col Is Nothing Then
                                    ColType = col.DataType.ToString
                                Else
                                    ColType = "System.String"
                                End If
                                ColVal = row.Item(col.ColumnName)
                                If Not ColVal Is Nothing Then
                                    ColValStr = ColVal.ToString
                                Else
                                    ColValStr = ""
                                End If
                                ColValStr = fs.PrepForSQL(ColValStr, ColType, Me.ForecastDbConnectionObject.ConnectionType)
                                If ColValStr.Trim = "''" Then ColValStr = "NULL"
                                If ColValStr.Trim = "" Then ColValStr = "0"
                                'Translate Grid name to actual table name
                                DbColumnName = col.ColumnName

                                Select Case UpdateTable
                                    Case TableToUpdate.MainForecast, TableToUpdate.UpperForecast, TableToUpdate.LowerForecast
                                        DbColumnName = ConvertGridFieldToForecastDbField(DbColumnName)
                                    Case TableToUpdate.Events
                                End Select

                                sqlPre &= Str & DbColumnName & " = " & ColValStr & nl
                            End If
                        Next  'Looping through columns

                        sqlPre &= " " & WHEREClause  'Order at this point is important
                        RetVal = ForecastDBI.RunNonQuery(Me.ForecastDbConnectionObject, sqlPre, 10, Message)
                        RetValTotal += RetVal
                        If Message Is Nothing Then Message = ""
                        If Message.Trim <> "" Then
                            Log &= mNL & "Exception in UpdateFromGridView(): " & mNL & "     " & Message
                        End If
                    End If
                    CountCtr += 1
                    ProgressPercent = CountCtr / TotalCount * 100
                    RaiseEvent ProgressEvent(ProgressPercent, "Saving...")
                Next  'Looping next row.
            End If
        Catch ex As Exception
            'execution will continue
            Log &= mNL & "Exception in UpdateFromGridView(): " & mNL & "     " & ex.Message
        End Try
        Return RetValTotal
    End Function

    Private Function CloneDataTable(ByVal dt As DataTable) As DataTable
        'Do total will make permanent changes to dt on update, so
        'clone a copy to prevent this.
        If dt Is Nothing Then Return dt
        Dim DtClone As DataTable = dt.Clone
        For Each row As DataRow In dt.Rows
            DtClone.ImportRow(row)
        Next
        Return DtClone
    End Function

    Private Sub SyncRowStates(ByRef OrigDt As DataTable, ByRef NewDt As DataTable)
        '----------------------------------------------------------------------------------------
        ' Procedure   : Private Sub SyncRowStates
        ' Description : Synchronizes the state of the modified rows between the 2 tables
        '               passed in.
        ' Parameters  : OrigDt - The original data table
        '               NewDt - The new data table (takes same state as originals)
        '----------------------------------------------------------------------------------------
        Dim iRowID As Integer = 0
        Dim dr As DataRow = Nothing
        Try
            Dim ColName As DataColumn = OrigDt.Columns("RECORD_ID")
            If Not ColName Is Nothing Then
                Dim key(0) As DataColumn
                key(0) = ColName
                OrigDt.PrimaryKey = key
                For Each drRowL As DataRow In NewDt.Rows
                    iRowID = -1
                    If Not IsDBNull(drRowL("RECORD_ID")) Then
                        iRowID = CInt(drRowL("RECORD_ID"))
                    End If
                    If Not iRowID = -1 Then
                        'Find it in the original table
                        dr = Nothing
                        dr = OrigDt.Rows.Find(iRowID)
                        If Not dr Is Nothing Then
                            If dr.RowState = DataRowState.Modified Then
                                drRowL("RECORD_ID") = iRowID
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            'Just allow the function to end naturally.
        Finally
            OrigDt.PrimaryKey = Nothing
        End Try
    End Sub
#End Region            '-- End Code generation methods --

End Class
