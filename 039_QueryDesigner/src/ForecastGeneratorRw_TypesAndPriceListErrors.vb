' Turns forecast settings and generated rows into calendar bucket dates and pricing problem
' reports. BuildDateArray reads the CALENDAR table through ForecastDBI and collapses the dates in
' a range to the bucket start column chosen by Def.GroupedIntoType. GetPriceListErrors walks the
' non-history rows of a result table and asks the supplied PriceListFunctions for a price per
' customer, product and date bucket. It records at most one error row per customer/product pair.
' Pairs with no price at all are also gathered into a zero-valued price table, which is saved
' through the same PriceListFunctions object. Both methods depend on
' m_ConnObject.DefaultDateFormat.
Imports System.Data.Common
Imports DevExpress.Utils
Imports RSI.VIS.Utilities.Text
Imports BrasaZa.DatabaseClasses
Imports BrasaZa.DatabaseClasses.DBInstance
Imports BrasaZa.DatabaseClasses.SubQuery
Imports BrasaZa


Partial Public Class ForecastGeneratorRw


    ''' <summary>
    ''' Target tables an update can be aimed at: the main forecast, the upper and lower forecasts,
    ''' and events.
    ''' </summary>
    Enum TableToUpdate
        MainForecast
        UpperForecast
        LowerForecast
        Events
    End Enum


    Enum UpperOrLowerType
        Upper
        Lower
    End Enum

    Enum WHEREBasedOn
        GroupFields
        RecordId
    End Enum

    ''' <summary>
    ''' Signature matching the (message, percentage) pair that GetPriceListErrors raises through
    ''' ProgressEvent, with percentages from 0 to 100.
    ''' </summary>
    Public Delegate Sub ProgressEventEventHandler(ByVal msg As String, ByVal perc As Integer)
    Public Delegate Sub ShowCursorEventHandler(ByVal cursor As System.Windows.Forms.Cursor)

#Region "Generate Forecast Methods"


    ''' <summary>
    ''' Returns the start date of each bucket that holds at least one CALENDAR row between FromDate
    ''' and ToDate inclusive, in ascending order. The filter is on CALENDAR_DATE, not on the bucket
    ''' column, so a bucket can start before FromDate: a range starting on a Wednesday still returns
    ''' that week's WEEK_BEGIN_DT.
    ''' </summary>
    Public Function BuildDateArray(ByVal FromDate As Date, ByVal ToDate As Date) As ArrayList
        Dim Sql As String = ""
        Dim ErrMsg As String = ""
        Dim rdr As DbDataReader = Nothing
        Dim calenDate As Date

        Dim DaArray As New ArrayList
        Dim WhereStmt As String = ""
        Try
            ' Any failure, including this one and a failed query, reaches the caller as an exception.
            If Not IsForecastDatabaseOpen() Then Throw New Exception("Forecast database is not open")
            ' Both bounds are formatted with the connection's default date format and passed
            ' through prep, and every bucket type reuses this same clause.
            WhereStmt = " WHERE (CALENDAR_DATE >= " & prep(Format(FromDate, Me.m_ConnObject.DefaultDateFormat)) & " AND CALENDAR_DATE <= " & prep(Format(ToDate, Me.m_ConnObject.DefaultDateFormat)) & ") "
            Select Case Def.GroupedIntoType
                Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                    Sql = "SELECT CALENDAR_DATE AS CAL_DATE_GROUP FROM CALENDAR"
                    Sql &= WhereStmt
                    Sql &= " ORDER BY CALENDAR_DATE"
                ' GROUP BY on the bucket column collapses, for example, the seven daily rows of
                ' one week into a single WEEK_BEGIN_DT value, while daily buckets are selected
                ' ungrouped.
                Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                    Sql = "SELECT WEEK_BEGIN_DT AS CAL_DATE_GROUP FROM CALENDAR"
                    Sql &= WhereStmt
                    Sql &= " GROUP BY WEEK_BEGIN_DT"
                    Sql &= " ORDER BY WEEK_BEGIN_DT"
                Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                    Sql = "SELECT FIRST_DAY_OF_MONTH AS CAL_DATE_GROUP FROM CALENDAR"
                    Sql &= WhereStmt
                    Sql &= " GROUP BY FIRST_DAY_OF_MONTH"
                    Sql &= " ORDER BY FIRST_DAY_OF_MONTH"
                Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                    Sql = "SELECT FIRST_DAY_OF_QUARTER AS CAL_DATE_GROUP FROM CALENDAR"
                    Sql &= WhereStmt
                    Sql &= " GROUP BY FIRST_DAY_OF_QUARTER"
                    Sql &= " ORDER BY FIRST_DAY_OF_QUARTER"
                Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                    Sql = "SELECT FIRST_DAY_OF_YEAR AS CAL_DATE_GROUP FROM CALENDAR"
                    Sql &= WhereStmt
                    Sql &= " GROUP BY FIRST_DAY_OF_YEAR"
                    Sql &= " ORDER BY FIRST_DAY_OF_YEAR"
                Case Else
            End Select
            rdr = Me.ForecastDBI.RunQueryGetReader(Sql, 1800, ErrMsg)
            ' Errors from the query come back in ErrMsg, and a non-blank value is raised here so
            ' the caller never gets a silently partial list.
            If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then Throw New Exception(ErrMsg)
            If rdr IsNot Nothing Then
                While rdr.Read()
                    calenDate = New Date
                    ' A NULL bucket value is added as the default Date rather than skipped, so the
                    ' list keeps one entry per returned row.
                    If Not IsDBNull(rdr.Item("CAL_DATE_GROUP")) Then calenDate = CDate(rdr.Item("CAL_DATE_GROUP"))
                    DaArray.Add(calenDate)
                End While
            End If
        Catch ex As Exception
            Throw
        Finally
            ' Closing in Finally releases the reader whether the loop finishes or the exception is
            ' rethrown.
            If rdr IsNot Nothing Then
                rdr.Close() : rdr = Nothing
            End If
        End Try
        Return DaArray
    End Function


    ''' <summary>
    ''' Returns a PRICINGERRORS table of the pricing problems found in dt. As a side effect, it
    ''' saves a placeholder price record for each customer/product pair that has none. dt must have
    ''' DATATYPE and DATEBUCKET columns, while CUSTOMERID and PRODUCTID are optional. When dt is
    ''' Nothing, an empty table with no columns is returned and nothing is saved.
    ''' </summary>
    Public Function GetPriceListErrors(ByRef dt As DataTable, ByRef pl As PriceListFunctions, ByVal PriceListId As String) As DataTable
        Dim dc As DataColumn = Nothing
        Dim dcErrs As DataColumn
        Dim dr As DataRow = Nothing
        Dim ErrorTable As DataTable = Nothing
        Dim PriceTable As DataTable = Nothing
        Dim PriceErrHash As New Hashtable
        Dim PriceListHash As New Hashtable
        Dim CustomerId As String = ""
        Dim ProductId As String = ""

        Dim Sql As String = ""
        Dim Cnt As Integer = 0
        Dim PriceClass As PriceClass
        Dim perc As Integer = 0
        Dim drError As DataRow
        Dim LoopCount As Integer = 0
        Dim sKey As String = ""
        Dim ErrMsg As String = ""
        Dim drPriceList As DataRow
        Dim IsystemGeneratedCostMissing As Boolean = False
        Dim hasCostColumn As Boolean = False
        Dim hasPriceColumn As Boolean = False
        Dim hasCustomerColumn As Boolean = False
        Dim hasProductColumn As Boolean = False
        Dim DateBucket As Date
        Dim DataType As String = ""

        Try
            ErrorTable = New DataTable
            If dt Is Nothing Then
                Return ErrorTable
            End If
            ErrorTable = New DataTable("PRICINGERRORS")
            dcErrs = New DataColumn("PRICELIST_ID", GetType(String))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("CUSTOMER_ID", GetType(String))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("PRODUCT_ID", GetType(String))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("SELLING_PRICE", GetType(Decimal))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("STANDARD_COST", GetType(Decimal))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("EFFECTIVE_FROM_DATE", GetType(Date))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("EFFECTIVE_TO_DATE", GetType(Date))
            ErrorTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("ERROR", GetType(String))
            ErrorTable.Columns.Add(dcErrs)

            'This will save down a price list record to the PriceList table
            PriceTable = New DataTable("PRICELIST")
            ' Same columns as ErrorTable minus ERROR, so the rows can be handed to pl.Save as
            ' price records.
            dcErrs = New DataColumn("PRICELIST_ID", GetType(String))
            PriceTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("CUSTOMER_ID", GetType(String))
            PriceTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("PRODUCT_ID", GetType(String))
            PriceTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("SELLING_PRICE", GetType(Decimal))
            PriceTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("STANDARD_COST", GetType(Decimal))
            PriceTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("EFFECTIVE_FROM_DATE", GetType(Date))
            PriceTable.Columns.Add(dcErrs)
            dcErrs = New DataColumn("EFFECTIVE_TO_DATE", GetType(Date))
            PriceTable.Columns.Add(dcErrs)

            ' Column presence is checked once here, not for every row.
            If dt.Columns("COST") IsNot Nothing Then
                hasCostColumn = True
            End If
            If dt.Columns("DOLLARS") IsNot Nothing Then
                hasPriceColumn = True
            End If
            If dt.Columns("CUSTOMERID") IsNot Nothing Then
                hasCustomerColumn = True
            End If
            If dt.Columns("PRODUCTID") IsNot Nothing Then
                hasProductColumn = True
            End If

            Cnt = dt.Rows.Count

            For Each dr In dt.Rows
                DataType = ""
                If Not IsDBNull(dr.Item("DATATYPE")) Then
                    DataType = dr.Item("DATATYPE")
                End If
                If DataType Is Nothing Then
                    DataType = ""
                End If

                ' History rows skip validation but still count toward progress.
                If Not DataType = ForecastGeneratorRw.HISTORY_NAME Then
                    CustomerId = ""
                    If hasCustomerColumn Then
                        If Not IsDBNull(dr.Item("CUSTOMERID")) Then
                            CustomerId = dr.Item("CUSTOMERID")
                        End If
                    Else
                        ' Without a CUSTOMERID column the pair is looked up as customer ALL. With
                        ' the column present, a NULL value leaves the id blank, and the check
                        ' below skips the row. Products follow the same rule.
                        CustomerId = "ALL"
                    End If
                    ProductId = ""
                    If hasProductColumn Then
                        If Not IsDBNull(dr.Item("PRODUCTID")) Then
                            ProductId = dr.Item("PRODUCTID")
                        End If
                    Else
                        ProductId = "ALL"
                    End If
                    DateBucket = New Date
                    ' A NULL DATEBUCKET is passed to GetPrice as the default Date.
                    If Not IsDBNull(dr.Item("DATEBUCKET")) Then
                        DateBucket = dr.Item("DATEBUCKET")
                    End If

                    If Not CustomerId.Trim = "" And Not ProductId.Trim = "" Then
                        PriceClass = pl.GetPrice(CustomerId, ProductId, DateBucket)

                        If PriceClass IsNot Nothing Then
                            IsystemGeneratedCostMissing = False
                            ' Both-zero is tested first so it gets its own message. Otherwise
                            ' price 0 with cost 5 gives the Dollars message, and price 5 with cost
                            ' 0 gives the Margin message.
                            If PriceClass.SellingPrice = 0 And PriceClass.Cost = 0 Then
                                ErrMsg = "Price and Cost are set to 0 (zero), unable to calculate"
                                IsystemGeneratedCostMissing = True
                            ElseIf PriceClass.SellingPrice = 0 Then
                                ErrMsg = "Price is set to 0 (zero), unable to calculate Dollars"
                                IsystemGeneratedCostMissing = True
                            ElseIf PriceClass.Cost = 0 Then
                                ErrMsg = "Cost is set to 0 (zero), unable to calculate Margin"
                                IsystemGeneratedCostMissing = True
                            End If
                            If IsystemGeneratedCostMissing Then
                                ' The NullChar separator keeps keys distinct, so customer AB with
                                ' product C differs from customer A with product BC.
                                sKey = CustomerId & ControlChars.NullChar & ProductId
                                ' Both branches share PriceErrHash, so only the first problem met
                                ' for a pair is reported, even if later date buckets have a
                                ' different problem.
                                If PriceErrHash(sKey) Is Nothing Then
                                    drError = ErrorTable.NewRow
                                    drError("PRICELIST_ID") = PriceListId
                                    drError("CUSTOMER_ID") = CustomerId
                                    drError("PRODUCT_ID") = ProductId
                                    drError("SELLING_PRICE") = PriceClass.SellingPrice
                                    drError("STANDARD_COST") = PriceClass.Cost
                                    drError("EFFECTIVE_FROM_DATE") = PriceClass.EffFromDate
                                    drError("EFFECTIVE_TO_DATE") = PriceClass.EffToDate
                                    drError("ERROR") = ErrMsg
                                    ErrorTable.Rows.Add(drError)
                                    PriceErrHash.Add(sKey, "0")
                                End If
                            End If
                        Else
                            'Missing price record for the Customer and Product.
                            sKey = CustomerId & ControlChars.NullChar & ProductId
                            ' PriceListHash limits the saved placeholders to one per pair, however
                            ' many date buckets lack a price.
                            If PriceListHash(sKey) Is Nothing Then
                                drPriceList = PriceTable.NewRow
                                drPriceList("PRICELIST_ID") = PriceListId
                                drPriceList("CUSTOMER_ID") = CustomerId
                                drPriceList("PRODUCT_ID") = ProductId
                                drPriceList("SELLING_PRICE") = 0
                                drPriceList("STANDARD_COST") = 0
                                ' The placeholder runs from 1 Jan 2000 to the last day Date can
                                ' hold, with zero price and cost left for the user to fill in.
                                drPriceList("EFFECTIVE_FROM_DATE") = New Date(2000, 1, 1)
                                drPriceList("EFFECTIVE_TO_DATE") = Date.MaxValue.Date
                                PriceTable.Rows.Add(drPriceList)
                                PriceListHash.Add(sKey, "0")
                                'Insert an error record into the report as well, so the user knows that we will be saving these price records
                            End If
                            ' The missing-price error row is likewise added once per pair.
                            If PriceErrHash(sKey) Is Nothing Then
                                drError = ErrorTable.NewRow
                                drError("PRICELIST_ID") = PriceListId
                                drError("CUSTOMER_ID") = CustomerId
                                drError("PRODUCT_ID") = ProductId
                                drError("SELLING_PRICE") = 0
                                drError("STANDARD_COST") = 0
                                drError("EFFECTIVE_FROM_DATE") = New Date(2000, 1, 1)
                                drError("EFFECTIVE_TO_DATE") = Date.MaxValue.Date
                                drError("ERROR") = "Missing price record. Please fill in price and cost"
                                ErrorTable.Rows.Add(drError)
                                PriceErrHash.Add(sKey, "0")
                            End If
                        End If
                    End If
                End If
                LoopCount += 1
                ' Cnt is non-zero here because the loop only runs when dt has rows; the 1st of 3
                ' rows gives 33.33, stored as 33 in the Integer.
                perc = Math.Abs((LoopCount / Cnt) * 100)
                RaiseEvent ProgressEvent("Performing price validations", perc)
            Next
            ' Marks the error rows Unchanged, so any edits a caller makes afterwards show up as
            ' Modified.
            ErrorTable.AcceptChanges()
            For Each dc In ErrorTable.Columns
                dc.ReadOnly = False
            Next
            If PriceTable IsNot Nothing Then
                If PriceTable.Rows.Count > 0 Then
                    'Save these price records down
                    PriceTable.AcceptChanges()
                    For Each drPriceList In PriceTable.Rows
                        drPriceList.SetAdded()
                    Next
                    RaiseEvent ProgressEvent("Saving missing price records...", 90)
                    ' Reached only when at least one pair had no price; the connection's default
                    ' date format is passed along for the dates.
                    pl.Save(PriceTable, m_ConnObject.DefaultDateFormat)
                End If
            End If
            RaiseEvent ProgressEvent("Complete", 100)
        Catch ex As Exception
            Throw ex
        Finally
            ' The lookup table is emptied whether validation succeeds or throws.
            If PriceErrHash IsNot Nothing Then
                PriceErrHash.Clear() : PriceErrHash = Nothing
            End If
        End Try
        If ErrorTable Is Nothing Then ErrorTable = New DataTable
        Return ErrorTable
    End Function


#End Region

End Class

#Region "Helper Classes"

''' <summary>
''' Pairs a JUL_DATE string with a CAL_DATE value; it has no behaviour of its own.
''' </summary>
Public Class DateLookupInfo
    Public JUL_DATE As String
    Public CAL_DATE As Date
End Class

#End Region
