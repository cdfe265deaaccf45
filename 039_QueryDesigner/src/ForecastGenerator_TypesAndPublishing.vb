' Publishes a forecast to a shared table, BLUESKY_PUBLISHED_FORECASTS, in an output data source.
' PublishForecast prepares the output side. It confirms any Access file overwrite, creates the
' table and index if they are missing, or reads the names already published. It then takes a name,
' date format and batch size from a dialog, and deletes an earlier copy once the user confirms. It
' closes its own connection before calling ExportFromTo. ExportFromTo reads the forecast table
' through ForecastDBI, turns each row into one INSERT per horizon date priced through
' PriceListFunctions, and sends the inserts one at a time or in batches. The create statement and
' insert template must keep the same column order as the values ExportFromTo appends.
Imports System.Data.Common
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports NorteVo

Partial Public Class ForecastGenerator

#Region "Class wide variables"

    ''' <summary>
    ''' These delegate signatures match the arguments passed below when ProgressEvent (a percentage
    ''' and a caption) and ShowCursor (a cursor) are raised.
    ''' </summary>
    Public Delegate Sub ProgressEventEventHandler(ByVal value As Integer, ByVal Caption As String)
    Public Delegate Sub ShowCursorEventHandler(ByVal cursor As System.Windows.Forms.Cursor)

    ''' <summary>
    ''' Each member has an explicit value, so reordering the members does not change what 0, 1, 2 or
    ''' 3 stands for wherever these values are stored or compared.
    ''' </summary>
    Public Enum UpperOrLowerType
        Upper = 0
        Lower = 1
    End Enum

    Public Enum WHEREBasedOn
        GroupFields = 0
        RecordId = 1
    End Enum

    Public Enum TableToUpdate
        MainForecast = 0
        UpperForecast = 1
        LowerForecast = 2
        Events = 3
    End Enum
#End Region 'Class wide variables

#Region "Publish Forecast to Sql Table"

    ''' <summary>
    ''' Prepares the output table and the forecast name, then hands off to ExportFromTo. The
    ''' connection opened here is used only for table setup, the name lookup and the delete, and it
    ''' is closed before the export opens its own. Every failure ends in a message box rather than
    ''' an exception to the caller.
    ''' </summary>
    Public Sub PublishForecast(ByVal ExistingForecastName As String, ByVal lds As LocalDataSourceObject)
        Dim sDateFormat As String
        Dim CodeFile As DefaultDateFormatsFile = Nothing
        ' Proceed is cleared only when the user refuses to overwrite an existing forecast or the
        ' delete fails. It alone decides whether ExportFromTo runs.
        Dim Proceed As Boolean = True
        Dim Rows_Per_Trans As Integer
        Dim DBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim DbConn As DbConnection = Nothing
        Dim SQLString As String = ""
        Dim SQLResult As String = ""
        Dim NumRows As Integer = 0
        Dim FieldStructureObject As New FileStructure
        Dim NewName As PublishForecastName
        Dim NoForecastName As String = ""
        Dim dr As DataRow = Nothing
        Dim dt As DataTable = Nothing
        ' Stays empty when the table has just been created or the name query fails, so the dialog
        ' then receives no existing names.
        Dim ExistingNames As New ArrayList
        Dim Buffer As String = vbCrLf

        Try
            'If the Access file already exists, ask before overwriting it
            If (lds.ConnObject.ConnectionType = ConnectionTypes.Access) Then

                ' The file check applies only to Access targets. Declining, or a failed delete,
                ' exits before any connection is made, and the outer Finally still resets the
                ' cursor and progress.
                If IO.File.Exists(lds.OfficeFileName) Then
                    If NorteVo.Globals.bsMessageBox(lds.OfficeFileName & " already exists..." & Buffer & Buffer & "Overwrite?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "File Exists") = bsMsgBox.ReturnValues.Yes Then
                        Try
                            IO.File.Delete(lds.OfficeFileName)
                        Catch ex As Exception
                            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                            Exit Sub
                        End Try
                    Else
                        Exit Sub
                    End If
                End If
            End If

            '***************************************************************************
            ' Make the Forecast Connection
            '***************************************************************************
            DBI = New BrasaZa.DatabaseClasses.DBInstance(lds.ConnectionString, lds.ConnObject.ConnectionType)
            DbConn = DBI.Connect()

            If Not DbConn Is Nothing Then

                '***************************************************************************
                '  If Table "BLUESKY_PUBLISHED_FORECASTS" does not exist, then create it 
                '***************************************************************************

                If Not (DBI.DoesTableExist("BLUESKY_PUBLISHED_FORECASTS")) Then
                    ' Any error text from the create is rethrown, so the outer Catch shows it and
                    ' publishing stops before the dialog.
                    SQLString = GetPublishTableCreateStatement("BLUESKY_PUBLISHED_FORECASTS", lds.ConnObject.ConnectionType)
                    DBI.RunNonQuery(DbConn, SQLString, 30, SQLResult)
                    ' RunNonQuery and RunQuery report failure through the SQLResult argument.
                    ' Nothing is normalised to an empty string first so that Trim cannot fail on
                    ' it, and the same pattern repeats throughout.
                    If SQLResult Is Nothing Then SQLResult = ""
                    If SQLResult.Trim <> "" Then
                        Throw New Exception(SQLResult)
                    End If


                    'Adding an index to Forecast Name to the BsPublish_Forecasts table
                    'to speed up process
                    Try
                        ' Index creation is best effort. Exceptions are swallowed and SQLResult is
                        ' not checked, so a failed index never stops publishing.
                        SQLString = "CREATE INDEX BsPublishedFcstIdx ON BLUESKY_PUBLISHED_FORECASTS(FORECAST_NAME)"
                        'note:  if table name is over 32 chars, index name has to be short.  '
                        DBI.RunNonQuery(DbConn, SQLString, 30, SQLResult)
                        If SQLResult Is Nothing Then SQLResult = ""
                    Catch ex As Exception

                    End Try

                Else
                    '**************************************************
                    'Get the names of forecasts already in the export table
                    '**************************************************
                    SQLString = "SELECT FORECAST_NAME FROM BLUESKY_PUBLISHED_FORECASTS GROUP BY FORECAST_NAME"
                    ' GROUP BY returns one row per distinct name. NULL names are skipped when the
                    ' list is filled.
                    dt = DBI.RunQuery(SQLString, 30, SQLResult)
                    If SQLResult Is Nothing Then SQLResult = ""
                    ' On a query error the list stays empty and publishing carries on.
                    If SQLResult.Trim = "" Then
                        If dt IsNot Nothing Then
                            'For a defined column name, populate the arraylist with each item
                            For Each dr In dt.Rows
                                If Not IsDBNull(dr.Item(0)) Then ExistingNames.Add(dr.Item(0).ToString)
                            Next
                        End If
                    End If

                End If  'DoesTable Exist
            End If

            '****************************************************
            'Get a name for this forecast 
            '****************************************************
            NewName = New PublishForecastName(ExistingNames, ExistingForecastName)
            ' A failure while reading the defaults is ignored, which leaves the dialog with
            ' whatever values it already holds. Finally always releases CodeFile.
            Try
                CodeFile = New DefaultDateFormatsFile
                NewName.DateFormat = CodeFile.ConfigSettings.GetDefaultDateFormat(lds.ConnObject.ConnectionType)
                ' Only MsSql and Oracle get ROWS_PER_TRANS_DEFAULT. Every other type, Unknown and
                ' Case Else included, gets 1, which makes ExportFromTo send each insert on its
                ' own.
                Select Case lds.ConnObject.ConnectionType

                    Case ConnectionTypes.Access
                        NewName.RowsPerTransaction = 1

                    Case ConnectionTypes.Excel
                        NewName.RowsPerTransaction = 1

                    Case ConnectionTypes.MsSql
                        'Update default to 500 for sql
                        NewName.RowsPerTransaction = ROWS_PER_TRANS_DEFAULT

                    Case ConnectionTypes.BpcwDb
                        NewName.RowsPerTransaction = 1

                    Case ConnectionTypes.DB2
                        NewName.RowsPerTransaction = 1

                    Case ConnectionTypes.Oracle
                        'Update default to 500 for Oracle
                        NewName.RowsPerTransaction = ROWS_PER_TRANS_DEFAULT

                    Case ConnectionTypes.MySql
                        NewName.RowsPerTransaction = 1

                    Case ConnectionTypes.Unknown
                        NewName.RowsPerTransaction = 1
                    Case Else
                        NewName.RowsPerTransaction = 1
                End Select
            Catch ex As Exception

            Finally
                If CodeFile IsNot Nothing Then
                    CodeFile.Cleanup()
                    CodeFile = Nothing
                End If
            End Try


            ' A False Status ends the method. Exit Sub still runs the outer Finally, which closes
            ' the connection opened above.
            NewName.ShowDialog()
            If NewName.Status = False Then
                Exit Sub
            Else
                ' These values, as left in the dialog, are the ones passed to ExportFromTo.
                sDateFormat = NewName.DateFormat
                Rows_Per_Trans = NewName.RowsPerTransaction
                ' DoEvents lets the form repaint after the dialog closes and before the queries
                ' below run.
                Application.DoEvents()
            End If

            '****************************************************
            'Check if this forecast has already been published
            '****************************************************
            FieldStructureObject.Datatype = "STRING"

            ' If this query fails or returns no rows, the name counts as new and Proceed stays
            ' True.
            SQLString = "SELECT COUNT(*) As COUNTER FROM BLUESKY_PUBLISHED_FORECASTS WHERE FORECAST_NAME = " & FieldStructureObject.PrepForSQL(NewName.SelectedValue, lds.ConnObject.ConnectionType)
            dt = DBI.RunQuery(SQLString, 30, SQLResult)
            If SQLResult Is Nothing Then SQLResult = ""
            If SQLResult.Trim = "" Then
                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then
                        ' Any positive count means rows with this name are already in the table.
                        If CInt(dt.Rows(0)(0)) > 0 Then                                                       'Get Record count 
                            NoForecastName = "The forecast: " & NewName.SelectedValue & " already exists." & Buffer & "Would you like to overwrite it?"
                            ' Answering No sets Proceed to False. The connection is then closed
                            ' and the method ends without exporting.
                            If NorteVo.Globals.bsMessageBox(NoForecastName, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Forecast Exists") = bsMsgBox.ReturnValues.No Then      'If No then get New name from the user
                                Proceed = False
                            Else
                                ' An exception thrown inside this block is reported and sets
                                ' Proceed to False.
                                Try
                                    RaiseEvent ProgressEvent(30, "Removing existing forecast")
                                    RaiseEvent ShowCursor(Cursors.WaitCursor)

                                    'Delete frecast from table
                                    SQLResult = ""
                                    SQLString = "DELETE FROM BLUESKY_PUBLISHED_FORECASTS WHERE FORECAST_NAME = " & FieldStructureObject.PrepForSQL(NewName.SelectedValue, lds.ConnObject.ConnectionType)
                                    ' The delete uses an 1800-second timeout, compared with 30
                                    ' seconds for the other queries here. The returned row count
                                    ' is not checked.
                                    NumRows = DBI.RunNonQuery(DbConn, SQLString, 1800, SQLResult)
                                    If SQLResult Is Nothing Then SQLResult = ""
                                    ' A delete error is shown and Proceed is cleared, so no export
                                    ' runs on top of rows that may still be present.
                                    If SQLResult.Trim <> "" Then
                                        RaiseEvent ShowCursor(Cursors.Default)
                                        Application.DoEvents()
                                        NorteVo.Globals.bsMessageBox(SQLResult, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                                        Proceed = False
                                    End If
                                Catch ex As Exception
                                    RaiseEvent ShowCursor(Cursors.Default)
                                    NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    Proceed = False
                                Finally
                                    RaiseEvent ShowCursor(Cursors.Default)
                                    RaiseEvent ProgressEvent(0, "")
                                End Try
                            End If
                        End If
                    End If
                End If
            End If

            '***************************************************************************
            ' Release the connection
            '***************************************************************************
            If Not DbConn Is Nothing Then
                ' The connection is released here because ExportFromTo opens its own through a new
                ' DBInstance. The variables are set to Nothing, so the outer Finally does not
                ' close them a second time.
                DbConn.Close()
                DbConn.Dispose()
            End If
            DbConn = Nothing
            If Not DBI Is Nothing Then DBI.Close()  'Close method will dispose it too
            DBI = Nothing

            If Proceed = True Then
                '***************************************************************************
                ' Execute publication 
                '***************************************************************************
                RaiseEvent ShowCursor(Cursors.WaitCursor)
                ' The source is the table named Def.Id & "_FORECAST". The target is always
                ' BLUESKY_PUBLISHED_FORECASTS, and the completion message is requested.
                Call ExportFromTo(NewName.SelectedValue, Def.Id & "_FORECAST", _
                                  "BLUESKY_PUBLISHED_FORECASTS", lds, _
                                  True, sDateFormat, Rows_Per_Trans)
            End If

        Catch ex As Exception
            ' This also catches the create error rethrown above, so every failure here ends in a
            ' message box.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Runs on every exit, early Exit Sub included, so the cursor and progress caption are
            ' always reset.
            RaiseEvent ShowCursor(Cursors.Default)
            RaiseEvent ProgressEvent(0, "")
            If Not DbConn Is Nothing Then
                DbConn.Close()
                DbConn.Dispose()
            End If
            DbConn = Nothing
            If Not DBI Is Nothing Then DBI.Close()  'Close method will dispose it too
            DBI = Nothing
        End Try
    End Sub
#End Region 'Publish Forecast to Sql Table



#Region "Copy Forecast to another table"

    ''' <summary>
    ''' Copies a forecast table into ExportTableName as one row per item and horizon date. For
    ''' example, 200 forecast rows with 12 horizon dates give 2400 inserts. Errors are collected in
    ''' sError and shown in a ViewText dialog rather than thrown, and the completion message appears
    ''' only when ShowCompletionMessage is True and no error occurred.
    ''' </summary>
    Public Sub ExportFromTo(ByVal ForecastName As String, ByVal ForecastTableName As String _
                            , ByVal ExportTableName As String, ByVal OutputDataSource As LocalDataSourceObject _
                            , ByVal ShowCompletionMessage As Boolean, ByVal DateFormat As String _
                            , ByVal RowsPerTransaction As Integer)

        Dim ConnDb As DbConnection = Nothing
        Dim DBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim SQLString As String = ""
        Dim ErrorMessage As String = ""
        Dim NumRows As Integer = 0
        Dim FieldStructureObject As New FileStructure

        Dim RawDataTable As DataTable = Nothing
        Dim DrRec As DataRow = Nothing
        Dim InsertSql As String = ""

        Dim bsNewCustomerId As String = ""
        Dim bsNewProductId As String = ""

        Dim FcstHorizonDate As DateTime
        Dim bsPresentationDateFormat As String

        Dim Units As Decimal = 0.0

        Dim AggregatedDollars As Decimal = 0.0
        Dim AggregatedCost As Decimal = 0.0
        Dim PriceClassObj As PriceClass
        Dim PriceListFuncObj As PriceListFunctions
        Dim ThisPrice As Decimal = 0.0
        Dim ThisCost As Decimal = 0.0

        ' Sums the affected-row counts returned by RunNonQuery. This total, not the number of
        ' inserts built, is what the completion message reports.
        Dim TotalRowsPublished As Integer = 0
        Dim FcstAffectedRows As Integer = 0
        Dim CurrentRowBeingPublished As Integer = 0
        Dim percent As Integer = 0
        Dim CompletionString As String = ""
        Dim ViewObject As ViewText
        Dim sInsertSingleRecString As New Text.StringBuilder
        Dim bsFcstHeader As New Text.StringBuilder
        Dim sFullSql As New Text.StringBuilder
        ' Counts inserts, one per horizon date, built since the last batch was sent. It is not a
        ' count of source rows.
        Dim RowsInTrans As Integer = 0
        Dim CodeFile As New DefaultDateFormatsFile

        Dim Buffer As String = vbCrLf
        Dim bError As Boolean = False
        Dim sError As String = ""
        ' True collects inserts in sFullSql and sends them together. False sends each insert as
        ' soon as it is built.
        Dim bMultipleRowsMultiTransactions As Boolean = True

        Try
            DBI = New BrasaZa.DatabaseClasses.DBInstance(OutputDataSource.ConnectionString, OutputDataSource.ConnObject.ConnectionType)
            ConnDb = DBI.Connect()
            ' For Oracle, the session date format is set first and the DateFormat argument is
            ' replaced by the configured default, whatever the caller passed.
            If OutputDataSource.ConnObject.ConnectionType = ConnectionTypes.Oracle Then
                '  Ensure date format for Oracle
                CodeFile.ConfigSettings.SetOracleNLSDateFormat(DBI, ConnDb)
                DateFormat = CodeFile.ConfigSettings.GetDefaultDateFormat(OutputDataSource.ConnObject.ConnectionType)
            End If
            ' A blank or missing format falls back to the default for the output connection type.
            If DateFormat Is Nothing Then DateFormat = ""
            If DateFormat.Trim = "" Then   'As a last resort, if it is still blank, (i.e., when publishing to an existing function, use the standard format)
                DateFormat = CodeFile.ConfigSettings.GetDefaultDateFormat(OutputDataSource.ConnObject.ConnectionType)
            End If

            If Not ConnDb Is Nothing Then


                '********************************************************************
                'Build a pricelist object to get the price @
                '********************************************************************
                PriceListFuncObj = New PriceListFunctions(ForecastDbConnectionObject)
                ' Prices are looked up through ForecastDbConnectionObject, not the output
                ' connection. If that connection fails, LoadLookupTable is skipped but GetPrice is
                ' still called for every value.
                PriceListFuncObj.Connect()
                If PriceListFuncObj.IsConnected Then
                    PriceListFuncObj.LoadLookupTable(Def.PriceList)
                End If



                '**********************************************************************************************************************************
                ' This section of code reads in the forecast table, then writes to the output table in 
                ' A transactional fashion.  (Transactional = within the context of an atomic transaction).
                '**********************************************************************************************************************************
                SQLString = ""
                ' The columns selected are customer, product, one FCST column per horizon, and
                ' RECORD_ID. Rows are later read by column name, so this order is not relied on.
                SQLString = SQLString & "SELECT "
                SQLString = SQLString & Def.CustomerIdField & ", "
                SQLString = SQLString & Def.ProductIdField & ", "


                'Get the horizon fields list
                Dim FieldList As ArrayList = GetHorizonDates()

                For Each s As String In FieldList
                    SQLString = SQLString & "FCST" & s & ", "
                Next

                SQLString = SQLString & "RECORD_ID "
                SQLString = SQLString & " FROM " & ForecastTableName
                ' The whole forecast table is loaded into memory through ForecastDBI with a
                ' 600-second timeout.
                RawDataTable = ForecastDBI.RunQuery(SQLString, 600, ErrorMessage)
                If ErrorMessage Is Nothing Then ErrorMessage = ""
                ' After a read error the table is dropped, so nothing is written and the error
                ' dialog appears.
                If Not ErrorMessage.Trim = "" Then
                    sError = ErrorMessage
                    bError = True
                    RawDataTable = Nothing
                End If

                If Not RawDataTable Is Nothing Then

                    '****************************************************************************************
                    'NOTE - We do not need to add user defined fields to the query like we did with pricing
                    '       because all data is now being selected back to the client on each call anyhow.
                    '****************************************************************************************

                    ' Copy Forecast data a chunk at a time to output table
                    ' NOTE - Strategy will vary by output data source type

                    NumRows = RawDataTable.Rows.Count
                    FieldStructureObject.Datatype = "STRING"  'Prep for sql is based off datatype "string"
                    ' The batch size is clamped to 1 through 1000, so 0 becomes 1 and 5000 becomes
                    ' 1000. A size of exactly 1 turns batching off.
                    If RowsPerTransaction < 1 Then RowsPerTransaction = 1
                    If RowsPerTransaction > 1000 Then RowsPerTransaction = 1000
                    If RowsPerTransaction = 1 Then bMultipleRowsMultiTransactions = False

                    ' BpcwDb and Access always get single statements, whatever batch size was
                    ' passed in.
                    Select Case OutputDataSource.ConnObject.ConnectionType
                        Case ConnectionTypes.BpcwDb
                            RowsPerTransaction = 1              'This Connection Type has a bug if more than 1 sql statemtent is ran
                            bMultipleRowsMultiTransactions = False
                        Case ConnectionTypes.Access
                            RowsPerTransaction = 1              'Not supported as of (11/20/07)
                            bMultipleRowsMultiTransactions = False

                    End Select

                    'Create a row in insert statment esch for each Datecode
                    For Each DrRec In RawDataTable.Rows

                        '*****************************************************************
                        ' Prepare data for this row
                        '*****************************************************************
                        bsNewCustomerId = Nothing
                        bsNewProductId = Nothing
                        If Not IsDBNull(DrRec.Item(Def.CustomerIdField)) Then
                            bsNewCustomerId = DrRec.Item(Def.CustomerIdField)
                        End If

                        If Not IsDBNull(DrRec.Item(Def.ProductIdField)) Then
                            bsNewProductId = DrRec.Item(Def.ProductIdField)
                        End If
                        ' Counts source rows, not inserts. Progress is computed from it, so row 50
                        ' of 200 reports 25 percent.
                        CurrentRowBeingPublished = CurrentRowBeingPublished + 1

                        For Each FcstHorizon As String In FieldList

                            'We are in the Horizon Loop
                            sInsertSingleRecString.Length = 0
                            ' The values appended below must follow the template's column order:
                            ' name, customer, product, date, units, dollars, cost, price and cost
                            ' used.
                            sInsertSingleRecString.Append(GetPublishTableInsertStatementTemplate(ExportTableName))

                            sInsertSingleRecString.Append(" VALUES(")
                            sInsertSingleRecString.Append(FieldStructureObject.PrepForSQL(ForecastName, OutputDataSource.ConnObject.ConnectionType))
                            sInsertSingleRecString.Append(", ")

                            If bsNewCustomerId IsNot Nothing Then
                                sInsertSingleRecString.Append(FieldStructureObject.PrepForSQL(bsNewCustomerId, OutputDataSource.ConnObject.ConnectionType))
                                sInsertSingleRecString.Append(", ")
                            Else
                                sInsertSingleRecString.Append("NULL, ")
                            End If

                            If bsNewProductId IsNot Nothing Then
                                sInsertSingleRecString.Append(FieldStructureObject.PrepForSQL(bsNewProductId, OutputDataSource.ConnObject.ConnectionType))
                                sInsertSingleRecString.Append(", ")
                            Else
                                sInsertSingleRecString.Append("NULL, ")
                            End If

                            FcstHorizonDate = Nothing
                            ' A zero DateTime has Year 1, so it fails the year check below and
                            ' DATE_CODE is written as NULL.
                            FcstHorizonDate = JulianToDateTime(CInt(FcstHorizon))

                            'If we do not have a valid date, leave the date at its default
                            If FcstHorizonDate = DateTime.MinValue Then FcstHorizonDate = Nothing

                            ' The date travels as text in DateFormat and is prepared as a string
                            ' literal, so the output database must accept that text for its date
                            ' column.
                            bsPresentationDateFormat = Format(FcstHorizonDate, DateFormat)

                            'make Sure that BsPresentation date is a valid date.
                            If FcstHorizonDate.Year > 1800 Then
                                sInsertSingleRecString.Append(FieldStructureObject.PrepForSQL(bsPresentationDateFormat, OutputDataSource.ConnObject.ConnectionType))
                                sInsertSingleRecString.Append(", ")
                            Else
                                sInsertSingleRecString.Append("NULL, ")
                            End If

                            ' A Decimal set to Nothing is 0, so a DBNull forecast value is written
                            ' as 0 units, not NULL.
                            Units = Nothing
                            If Not IsDBNull(DrRec.Item("FCST" & FcstHorizon)) Then
                                Units = CDec(DrRec.Item("FCST" & FcstHorizon))
                            End If

                            '**************************************
                            'Get the price for this customer at this date
                            '**************************************
                            PriceClassObj = PriceListFuncObj.GetPrice(bsNewCustomerId, bsNewProductId, FcstHorizonDate)

                            AggregatedDollars = 0.0
                            AggregatedCost = 0.0

                            ThisPrice = 0.0

                            ThisCost = 0.0

                            ' When no price is found, DOLLARS, COST, PRICE_USED and COST_USED are
                            ' all written as 0 while UNITS keeps its value.
                            If PriceClassObj IsNot Nothing Then
                                ThisPrice = PriceClassObj.SellingPrice
                                ThisCost = PriceClassObj.Cost
                                ' For example, 100 units at a selling price of 1.2345 gives 123.45
                                ' in DOLLARS.
                                AggregatedDollars = Math.Round(Units * PriceClassObj.SellingPrice, 2)
                                ' This is units times cost, and it fills the COST
                                ' column, while AggregatedDollars fills DOLLARS. Math.Round on
                                ' Decimal rounds halves to even. For example, 12.5 units at a
                                ' price of 3.999 gives 49.9875 and stores 49.99, and at a cost of
                                ' 2.1 it gives 26.25.
                                AggregatedCost = Math.Round(Units * PriceClassObj.Cost, 2)
                            End If

                            ' InvariantCulture always uses '.' as the decimal separator. A culture
                            ' that uses a comma would otherwise split one number into two values
                            ' in the list.
                            sInsertSingleRecString.Append(Units.ToString(Globalization.CultureInfo.InvariantCulture) & ", ")
                            sInsertSingleRecString.Append(AggregatedDollars.ToString(Globalization.CultureInfo.InvariantCulture) & ", ")
                            sInsertSingleRecString.Append(AggregatedCost.ToString(Globalization.CultureInfo.InvariantCulture) & ", ")
                            sInsertSingleRecString.Append(ThisPrice.ToString(Globalization.CultureInfo.InvariantCulture) & ", ")
                            sInsertSingleRecString.Append(ThisCost.ToString(Globalization.CultureInfo.InvariantCulture))

                            'Back in Single Rec Loop to Write to Database
                            sInsertSingleRecString.Append(");")

                            InsertSql = sInsertSingleRecString.ToString
                            ' RowsInTrans is incremented in both modes but is read only when
                            ' batching.
                            RowsInTrans = RowsInTrans + 1

                            If bMultipleRowsMultiTransactions = True Then
                                sFullSql.Append(InsertSql)
                            Else
                                ' In single mode an Oracle insert is also wrapped in BEGIN ...
                                ' END, so the block holds exactly one statement.
                                If OutputDataSource.ConnObject.ConnectionType = ConnectionTypes.Oracle Then
                                    'Need to wrap in Begin (statements) End; per IBM BPC tech
                                    InsertSql = "BEGIN " & InsertSql & " END;"
                                End If
                                ' Progress is raised after every insert, but the percentage is
                                ' still based on source rows.
                                FcstAffectedRows = DBI.RunNonQuery(ConnDb, InsertSql, 600, ErrorMessage)

                                If ErrorMessage Is Nothing Then ErrorMessage = ""
                                If Not ErrorMessage.Trim = "" Then
                                    sError = ErrorMessage
                                    bError = True
                                    ' This leaves only the horizon loop. The bError check after
                                    ' the loop leaves the record loop.
                                    Exit For       'Get out of horizon loop
                                Else
                                    TotalRowsPublished = TotalRowsPublished + FcstAffectedRows
                                    percent = 0
                                    If NumRows > 0 Then percent = CInt(((CurrentRowBeingPublished / NumRows) * 100))
                                    RaiseEvent ProgressEvent(percent, CurrentRowBeingPublished.ToString & " of " & NumRows.ToString & " processed...")
                                End If
                            End If
                            sInsertSingleRecString.Length = 0

                        Next   'For Each FcstHorizon As String In FieldList

                        If bError = True Then
                            Exit For       'Get out of record loop
                        End If

                        ' Check if time to issue sql statement to output table
                        If bMultipleRowsMultiTransactions = True Then
                            ' The batch size is checked only after all horizons of a row are
                            ' built, so a batch can go past RowsPerTransaction. With 500 and 12
                            ' horizons, the first send happens after 42 rows and holds 504
                            ' inserts.
                            If RowsInTrans >= RowsPerTransaction Then
                                ' The counter and buffer are reset before running the batch. On an
                                ' error the batch is not retried and the loop ends.
                                RowsInTrans = 0
                                InsertSql = sFullSql.ToString
                                sFullSql.Length = 0
                                If OutputDataSource.ConnObject.ConnectionType = ConnectionTypes.Oracle Then
                                    'Need to wrap in Begin (statements) End; per IBM BPC tech
                                    InsertSql = "BEGIN " & InsertSql & " END;"
                                End If
                                FcstAffectedRows = DBI.RunNonQuery(ConnDb, InsertSql, 600, ErrorMessage)
                                If ErrorMessage Is Nothing Then ErrorMessage = ""
                                If Not ErrorMessage.Trim = "" Then
                                    sError = ErrorMessage
                                    bError = True
                                    ' Inserts already buffered after a failure are not sent,
                                    ' because the final flush runs only when bError is False.
                                    Exit For       'Get out of record loop
                                Else
                                    TotalRowsPublished = TotalRowsPublished + FcstAffectedRows
                                    percent = 0
                                    If NumRows > 0 Then percent = CInt(((CurrentRowBeingPublished / NumRows) * 100))
                                    RaiseEvent ProgressEvent(percent, CurrentRowBeingPublished.ToString & " of " & NumRows.ToString & " processed...")
                                End If
                            End If
                        End If


                    Next   'This is the end of the row

                    If bError = False Then
                        ' Sends whatever is left over. With 2400 inserts in batches of 504, four
                        ' full batches send 2016, and the remaining 384 go here.
                        If bMultipleRowsMultiTransactions = True Then       'If we have built up an insert statement, execute any remaining rows
                            InsertSql = sFullSql.ToString
                            sFullSql.Length = 0
                            If InsertSql Is Nothing Then InsertSql = ""
                            If Not InsertSql.Trim = "" Then
                                If OutputDataSource.ConnObject.ConnectionType = ConnectionTypes.Oracle Then
                                    'Need to wrap in Begin (statements) End; per IBM BPC tech
                                    InsertSql = "BEGIN " & InsertSql & " END;"
                                End If
                                FcstAffectedRows = DBI.RunNonQuery(ConnDb, InsertSql, 600, ErrorMessage)
                                If ErrorMessage Is Nothing Then ErrorMessage = ""
                                If Not ErrorMessage.Trim = "" Then
                                    sError = ErrorMessage
                                    bError = True
                                Else
                                    TotalRowsPublished = TotalRowsPublished + FcstAffectedRows
                                End If
                                ' Progress reaches 100 only when a leftover batch is sent.
                                RaiseEvent ProgressEvent(100, CurrentRowBeingPublished.ToString & " of " & NumRows.ToString & " processed...")
                            End If
                        End If
                    End If
                End If
            Else
                sError = "Could not open a connection to the output data source."
                bError = True
            End If

            '*****************************************
            'Check if there were any errors
            '*****************************************
            If bError = True Then
                ' Errors are shown in a ViewText dialog and the method ends without the completion
                ' message. Finally still closes the connection.
                sError = "ERRORS" & Buffer & "***************************" & Buffer & Buffer & sError
                ViewObject = New ViewText(sError)
                ViewObject.ShowDialog()
                ViewObject = Nothing
                Exit Sub
            End If

            If ShowCompletionMessage = True Then
                CompletionString = "Publish Completed!" & Buffer & Buffer
                CompletionString = CompletionString & "Data published to table: " & ExportTableName & Buffer
                ' The format adds group separators, so 2400 is shown as 2,400 where the comma is
                ' the separator.
                CompletionString = CompletionString & "Rows written: " & Format(TotalRowsPublished, "###,###,##0")
                NorteVo.Globals.bsMessageBox(CompletionString, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Information")
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Releases the builders, the output connection and CodeFile on every exit. ForecastDBI
            ' is not closed here.
            InsertSql = ""
            sInsertSingleRecString.Length = 0
            sInsertSingleRecString = Nothing
            sFullSql.Length = 0
            sFullSql = Nothing

            If Not ConnDb Is Nothing Then
                ConnDb.Close()
                ConnDb.Dispose()
            End If
            ConnDb = Nothing
            If Not DBI Is Nothing Then DBI.Close()  'Close method will dispose it too
            DBI = Nothing
            If Not CodeFile Is Nothing Then
                CodeFile.Cleanup()
                CodeFile = Nothing
            End If
            RaiseEvent ProgressEvent(0, "")
        End Try
    End Sub

    ''' <summary>
    ''' Oracle gets VARCHAR2 and DATE, and every other type gets VARCHAR and DATETIME. The five
    ''' numeric columns are DECIMAL(16,4), which holds up to 12 integer digits and 4 decimal places.
    ''' COST_USED is last, so it has no trailing comma before the closing parenthesis.
    ''' </summary>
    Public Function GetPublishTableCreateStatement(ByVal TableName As String, ByVal ConnType As ConnectionTypes) As String
        Dim SQLString As String = ""
        Dim Buffer As String = vbCrLf
        SQLString = ""
        SQLString = SQLString & "CREATE TABLE " & TableName & Buffer
        SQLString = SQLString & "(" & Buffer
        If ConnType = ConnectionTypes.Oracle Then
            SQLString = SQLString & "     FORECAST_NAME   VARCHAR2(128)," 'max of 128 for now, SHOULD be no bigger then their 32 char FCST NAME plus 32 char else name
            SQLString = SQLString & "     CUSTOMER_ID     VARCHAR2(50),"
            SQLString = SQLString & "     PRODUCT_ID      VARCHAR2(50),"
            SQLString = SQLString & "     DATE_CODE       DATE,"
        Else
            SQLString = SQLString & "     FORECAST_NAME   VARCHAR(128)," 'max of 128 for now, SHOULD be no bigger then their 32 char FCST NAME plus 32 char else name 
            SQLString = SQLString & "     CUSTOMER_ID     VARCHAR(50),"
            SQLString = SQLString & "     PRODUCT_ID      VARCHAR(50),"
            SQLString = SQLString & "     DATE_CODE       DATETIME,"
        End If

        SQLString = SQLString & "     UNITS     DECIMAL(16,4),"
        SQLString = SQLString & "     DOLLARS   DECIMAL(16,4),"
        SQLString = SQLString & "     COST      DECIMAL(16,4),"
        SQLString = SQLString & "     PRICE_USED DECIMAL(16,4),"
        SQLString = SQLString & "     COST_USED  DECIMAL(16,4)"
        SQLString = SQLString & ")"
        Return SQLString
    End Function

    ''' <summary>
    ''' Returns only the INSERT head and column list. ExportFromTo appends the VALUES part itself,
    ''' in exactly this column order, so the two must change together.
    ''' </summary>
    Public Function GetPublishTableInsertStatementTemplate(ByVal TableName As String) As String
        Dim SQLString As String = ""
        SQLString = ""
        SQLString = SQLString & "INSERT INTO " & TableName & "(FORECAST_NAME, CUSTOMER_ID, PRODUCT_ID, DATE_CODE, UNITS, DOLLARS, COST, PRICE_USED, COST_USED)"
        Return SQLString
    End Function

#End Region 'Copy Forecast to another table



End Class
