' Builds and runs the SQL that reads, converts and clears a model's forecast rows, and maps
' between the FCST-prefixed julian column names in the forecast database and the yyyyMMdd column
' names used in the grid. GetForecastData selects the group fields, a ForecastYear value and each
' forecast column aliased to its yyyyMMdd date. It then passes the table and the alias list to
' ApplyMeasureConversion, which prices each customer/product cell into dollars or a margin ratio
' and returns a PRICINGERRORS table. ApplyMeasureConversionDollarsToUnits divides dollars back
' into units, and ConvertGridFieldToForecastDbField maps a grid column name back to its database
' name. Most query methods first insist that IsForecastDatabaseOpen is true, add their SQL and any
' exception message to the shared Log, and build table names from Def.Id unless a name is passed
' in.
#Region "Option Statements"

Option Explicit On
Option Strict On

#End Region

#Region "Imports statements"

Imports QueryDesignObjects.Common.Globals
Imports QueryDesignObjects.Database
Imports RSISecurity.DesignerSecurity
Imports RSI.Crypto
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports NorteVo.Globals
Imports System.Windows.Forms
Imports System
Imports System.Drawing
Imports System.Runtime
Imports System.ComponentModel

#End Region

Partial Public Class ForecastGenerator

#Region "Objects and Properties..."



#End Region

#Region "Get data..."

    ''' <summary>
    ''' Returns the yyyyMMdd names that GetForecastData gives its forecast columns, in the same
    ''' order, so callers can pick out the date columns of the grid table; if GetForecastFields
    ''' returns Nothing the list is empty.
    ''' </summary>
    Public Function GetFormattedForecastDataFields() As ArrayList
        Dim FCSTFields As New ArrayList
        Dim sFieldName As String = ""
        Dim sFieldAlias As String = ""
        Dim sJulian As String = ""
        Dim ForecastFields As ArrayList
        Dim tmpDate As DateTime

        ForecastFields = GetForecastFields()

        If Not ForecastFields Is Nothing Then
            For Each sFieldName In ForecastFields
                sJulian = sFieldName
                ' Upper-casing first means both "fcst…" and "FCST…" have the prefix stripped;
                ' whatever remains must be an integer, or CInt throws.
                sJulian = sJulian.ToUpper.Replace("FCST", "")
                tmpDate = JulianToDateTime(CInt(sJulian))
                ' The same Julian-to-yyyyMMdd step appears in GetForecastData and
                ' ApplyMeasureConversionDollarsToUnits, so all three produce identical names for
                ' the same field.
                sFieldAlias = Format(tmpDate, "yyyyMMdd")
                FCSTFields.Add(sFieldAlias)
            Next
        End If

        Return FCSTFields
    End Function

    ''' <summary>
    ''' Reads every row of TableName as a DataTable named FORECAST, with one yyyyMMdd column per
    ''' forecast field, then converts the measure values in place. PricingErrors is assigned only
    ''' when the query returns a table; otherwise the caller's value is left as it was. Exceptions
    ''' are logged and rethrown.
    ''' </summary>
    Public Function GetForecastData(ByVal TableName As String, ByRef bw As BackgroundWorker, ByRef PricingErrors As DataTable) As DataTable
        Dim ForecastDT As DataTable = Nothing
        Dim ForecastSQL As String = ""
        Dim ErrorMsg As String = ""
        Dim JustStarting As Boolean = True
        Dim NewLine As String = mNL
        Dim Comma As String = ""
        Dim sJulian As String = ""
        Dim FieldName As String = ""
        Dim sFieldAlias As String = ""
        Dim sGridFields As String = ""
        Dim tmpDate As DateTime
        Dim iii As Integer = 0
        Dim dYear As CountDistinct
        Dim sFieldYear As String = ""
        Dim FieldsForConversion As New ArrayList
        Dim ForecastFields As ArrayList


        ForecastSQL = ""
        ForecastDT = Nothing
        ErrorMsg = ""
        JustStarting = True
        Comma = ""
        sGridFields = ""
        NewLine = mNL

        If IsForecastDatabaseOpen() = False Then
            Throw New Exception("Forecast database is not open")
        End If

        Try
            ForecastFields = GetForecastFields()   ' don't pass regular G/L Flags... want all forecast fields even if no G/L data

            ForecastSQL = "SELECT "

            JustStarting = True

            ' Each group field becomes a select column and also part of the ORDER BY list. The
            ' first field has no leading comma, so for fields A and B the SQL starts "SELECT A"
            ' and then ",B" on the next line.
            For Each GroupField In Def.GroupFields
                FieldName = CStr(GroupField)
                If JustStarting Then
                    JustStarting = False
                    Comma = ""
                Else
                    Comma = ","
                End If
                ForecastSQL = ForecastSQL & Comma & FieldName & NewLine
                sGridFields = sGridFields & Comma & FieldName
            Next

            ' After the loop Comma is "," when more than one group field was written, but still ""
            ' when there was exactly one. Setting it here gives the year, measure and RECORD_ID
            ' columns that follow a leading comma.
            If Def.GroupFields.Count = 1 Then Comma = ","

            ' first pass to get values for each column that are really years for minor columns in grid
            iii = 0
            dYear = Nothing
            dYear = New CountDistinct
            ' Each forecast field's year string goes into the CountDistinct. The single value its
            ' GetMaxValue returns is written unquoted into the SELECT, so every row gets the same
            ' ForecastYear.
            For iii = 0 To ForecastFields.Count - 1
                sJulian = CStr(ForecastFields.Item(iii))
                sJulian = sJulian.ToUpper.Replace("FCST", "")
                tmpDate = JulianToDateTime(CInt(sJulian))
                dYear.Add(tmpDate.Year.ToString())
            Next
            sFieldYear = dYear.GetMaxValue()

            ' Add ForecastYear column
            ForecastSQL = ForecastSQL & Comma & sFieldYear & " As ""ForecastYear""" & NewLine

            ' Output columns for each Forecast measure
            For Each FieldName In ForecastFields
                sJulian = FieldName
                sJulian = sJulian.ToUpper.Replace("FCST", "")
                tmpDate = JulianToDateTime(CInt(sJulian))
                sFieldAlias = Format(tmpDate, "yyyyMMdd")
                FieldsForConversion.Add(sFieldAlias)
                ' Aliases are double-quoted so that a name made only of digits, such as yyyyMMdd,
                ' can be used as a column identifier. These aliases are also the column names that
                ' ApplyMeasureConversion looks up in each row.
                ForecastSQL = ForecastSQL & Comma & FieldName & " As """ & sFieldAlias & """" & NewLine
            Next
            ForecastSQL = ForecastSQL & Comma & "RECORD_ID As ""RECORD_ID""" & NewLine


            ' A generated statement looks like "SELECT A,B,<year> As "ForecastYear",FCSTn As
            ' "yyyyMMdd",RECORD_ID As "RECORD_ID" FROM T ORDER BY A,B", with a line break after
            ' each column.
            ForecastSQL = ForecastSQL & " FROM " & TableName & " ORDER BY " & sGridFields

            Log = Log & NewLine & "Generated in GetForecastData(): " & NewLine & ForecastSQL

            ' Only the returned table is examined here; ErrorMsg is filled by the call but not
            ' read in this method.
            ForecastDT = ForecastDBI.RunQuery(ForecastSQL, 1800, ErrorMsg)
            If Not ForecastDT Is Nothing Then ForecastDT.TableName = "FORECAST"

            If Not ForecastDT Is Nothing Then
                ' WriteChanges is True, so the values in ForecastDT are overwritten with dollars
                ' or margin. AcceptChanges then marks those edits as the rows' original state, so
                ' they are not seen as pending changes.
                PricingErrors = ApplyMeasureConversion(ForecastDT, FieldsForConversion, bw, True)
                ForecastDT.AcceptChanges()

            End If


        Catch ex As Exception
            Log = Log & NewLine & "Exception in GetForecastData(): " & NewLine & "     " & ex.Message
            ForecastDT = Nothing
            Throw ex
        End Try

        Log = Log & NewLine & "----------------------------------------------------------" & NewLine

        Return ForecastDT

    End Function

    ''' <summary>
    ''' Converts each date column of dt from units to the measure in Def.LastMeasureSelected by
    ''' looking up a price per customer, product and date. It always returns a table of pricing
    ''' problems. When WriteChanges is False, dt is left unchanged and only the error rows are
    ''' collected, which lets a caller check prices without altering data.
    ''' </summary>
    Public Function ApplyMeasureConversion(ByRef dt As DataTable, ByVal FormattedForecastFields As ArrayList, ByRef bw As BackgroundWorker, ByVal WriteChanges As Boolean) As DataTable
        Dim row As DataRow = Nothing
        Dim col As DataColumn = Nothing
        Dim CustomerId As String = ""
        Dim sColHead As String = ""
        Dim sObjectType As String
        Dim Units As Decimal
        Dim Dollars As Decimal
        Dim COGS As Decimal
        Dim dateBucket As Date
        Dim cultureInfo As New System.Globalization.DateTimeFormatInfo
        Dim Price As PriceClass
        Dim ItemRows As Integer = 0
        Dim Lines As Integer = 0
        Dim PercentComplete As Integer = 0
        Dim msg As String = ""
        Dim PricingErrors As New DataTable
        Dim PricingError As DataRow
        Dim pricing As PriceListFunctions
        Dim dc As System.Data.DataColumn
        Dim ProductId As String = ""

        ' The early exits return an empty DataTable with no columns and no name; the PRICINGERRORS
        ' layout exists only once all the checks below pass.
        If dt Is Nothing Then Return PricingErrors

        msg = dt.TableName

        If msg Is Nothing Then msg = "Forecast"
        If msg.Trim = "" Then msg = "Forecast"
        msg = msg.ToLower

        ' don't do anything if we're already showing units
        ' do nothing if they chose PriceList == none
        ' if no Customer Id field selected we can't convert
        ' if no Product Id field selected we can't convert

        If WriteChanges Then
            ' The Units check applies only when writing. A dry run with measure Units still
            ' reaches the loop, where no Select case matches, so only missing-price rows are
            ' recorded.
            If (Def.LastMeasureSelected = "Units") Then Return PricingErrors
        End If
        ' A Nothing price list or field name is normalised on Def itself before it is tested, so
        ' these properties are non-Nothing after the call.
        If (Def.PriceList Is Nothing) Then Def.PriceList = "None"
        If Def.PriceList.Trim = "" Or Def.PriceList.Trim.ToUpper = "NONE" Then Return PricingErrors
        If (Def.CustomerIdField Is Nothing) Then Def.CustomerIdField = ""
        If (Def.CustomerIdField.Trim = "") Then Return PricingErrors
        If (Def.ProductIdField Is Nothing) Then Def.ProductIdField = ""
        If (Def.ProductIdField.Trim = "") Then Return PricingErrors

        PricingErrors = New Data.DataTable("PRICINGERRORS")

        dc = New Data.DataColumn("CUSTOMER_ID", GetType(System.String))
        PricingErrors.Columns.Add(dc)
        dc = New Data.DataColumn("PRODUCT_ID", GetType(System.String))
        PricingErrors.Columns.Add(dc)

        dc = New Data.DataColumn("DATEBUCKET", GetType(System.DateTime))
        PricingErrors.Columns.Add(dc)
        dc = New Data.DataColumn("ERROR", GetType(System.String))
        PricingErrors.Columns.Add(dc)

        col = Nothing
        ' The price lookup connection is released in the Finally block below, even when a row
        ' throws. There is no Catch, so such exceptions reach the caller.
        pricing = New PriceListFunctions(ForecastDbConnectionObject)

        Try
        pricing.Connect()
        If pricing.IsConnected Then
            ' Loads the named price list once, before the row loop, and every GetPrice call in the
            ' loop looks up against it.
            pricing.LoadLookupTable(Def.PriceList)

            ItemRows = dt.Rows.Count

            For Each row In dt.Rows
                CustomerId = ""
                ' dt must contain columns named by Def.CustomerIdField and Def.ProductIdField, or
                ' DataRow.Item throws. A DBNull id is treated as blank, and a row with a blank id
                ' is skipped but still counted for progress.
                If IsDBNull(row.Item(Def.CustomerIdField)) = False Then CustomerId = CStr(row.Item(Def.CustomerIdField))
                ProductId = ""
                If IsDBNull(row.Item(Def.ProductIdField)) = False Then ProductId = CStr(row.Item(Def.ProductIdField))

                If CustomerId.Trim <> "" And ProductId.Trim <> "" Then
                    For Each sColHead In FormattedForecastFields
                        Units = 0
                        Dollars = 0
                        COGS = 0
                        ' A DBNull cell counts as 0 units. A non-numeric cell makes CDec throw,
                        ' which ends the whole conversion.
                        If IsDBNull(row.Item(sColHead)) = False Then Units = CDec(row.Item(sColHead))

                        ' NOTE: sColHead is of the form yyyyMMdd, so convert to date first there
                        dateBucket = DateTime.ParseExact(sColHead, "yyyyMMdd", cultureInfo)

                        Price = pricing.GetPrice(CustomerId, ProductId, dateBucket)
                        If Not Price Is Nothing Then
                            sObjectType = Def.LastMeasureSelected
                            Select Case sObjectType
                                Case "Dollars"
                                    ' For example, 10 units at a selling price of 2.5 give 25,
                                    ' stored as 25.00 after rounding to two places. A zero price
                                    ' writes 0 and adds an error row instead.
                                    If Not (Price.SellingPrice = 0) Then
                                        If WriteChanges Then
                                            Dollars = Units * Price.SellingPrice
                                            row.Item(sColHead) = System.Math.Round(Dollars, 2)
                                        End If
                                    Else
                                        PricingError = PricingErrors.NewRow
                                        PricingError.Item("CUSTOMER_ID") = CustomerId
                                        PricingError.Item("PRODUCT_ID") = ProductId
                                        PricingError.Item("DATEBUCKET") = dateBucket
                                        PricingError.Item("ERROR") = "Price is set to 0 (zero), unable to calculate dollars"
                                        PricingErrors.Rows.Add(PricingError)
                                        If WriteChanges Then row.Item(sColHead) = 0
                                    End If

                                ' Margin is (Dollars - COGS) / Dollars as an unrounded ratio. For
                                ' example, 10 units at price 2.5 and cost 1.5 give (25 - 15) / 25
                                ' = 0.4. A zero price gives Dollars 0, which stores 0 and records
                                ' no error.
                                Case "Margin %"
                                    If WriteChanges Then
                                        Dollars = Units * Price.SellingPrice
                                        COGS = Units * Price.Cost
                                        If Dollars > 0 Then
                                            row.Item(sColHead) = (Dollars - COGS) / Dollars
                                        Else
                                            row.Item(sColHead) = 0
                                        End If
                                    End If
                            End Select
                        Else
                            ' A missing price is recorded for any measure, even when WriteChanges
                            ' is False.
                            PricingError = PricingErrors.NewRow
                            PricingError.Item("CUSTOMER_ID") = CustomerId
                            PricingError.Item("PRODUCT_ID") = ProductId
                            PricingError.Item("DATEBUCKET") = dateBucket
                            PricingError.Item("ERROR") = "No Price record found, unable to calculate dollars"

                            PricingErrors.Rows.Add(PricingError)
                            If WriteChanges Then row.Item(sColHead) = 0
                        End If
                    Next
                End If

                Lines = Lines + 1
                ' For example, after 3 of 8 rows, 3 / 8 * 100 = 37.5, which CInt rounds to 38.
                PercentComplete = CInt(Math.Abs(Lines / ItemRows * 100))

                ' Progress goes to the BackgroundWorker when one is supplied; otherwise it is
                ' raised as ProgressEvent. The final 100% report after the loop follows the same
                ' rule.
                If Not (bw Is Nothing) Then
                    bw.ReportProgress(0, New GenerationState("Converting " & msg & " data to " _
                    & Def.LastMeasureSelected, PercentComplete, -1))
                Else
                    RaiseEvent ProgressEvent(PercentComplete, "Performing price lookups")
                End If
            Next

            If Not (bw Is Nothing) Then
                bw.ReportProgress(0, New GenerationState("Converting " & msg & " data to " & Def.LastMeasureSelected, 100, -1))
            Else
                RaiseEvent ProgressEvent(100, "Performing price lookups")
            End If
        End If

        Finally
            If Not pricing Is Nothing Then pricing.Cleanup()
            pricing = Nothing
        End Try
        If PricingErrors Is Nothing Then PricingErrors = New DataTable
        Return PricingErrors
    End Function

    ''' <summary>
    ''' Reverses a dollars conversion in dt by dividing each non-zero cell by the selling price for
    ''' its customer, product and date. It takes its column list from GetForecastFields rather than
    ''' from an argument. No error table is produced, and progress is reported only through
    ''' ProgressEvent.
    ''' </summary>
    Public Sub ApplyMeasureConversionDollarsToUnits(ByRef dt As DataTable)

        Dim row As DataRow = Nothing
        Dim col As DataColumn = Nothing
        Dim CustomerId As String = ""
        Dim sColHead As String = ""
        Dim Dollars As Decimal
        Dim Units As Decimal
        Dim dateBucket As Date
        Dim cultureInfo As New System.Globalization.DateTimeFormatInfo
        Dim Price As PriceClass
        Dim ItemRows As Integer = 0
        Dim Lines As Integer = 0
        Dim PercentComplete As Integer = 0
        Dim ProductId As String = ""
        Dim pricing As PriceListFunctions
        Dim sJulian As String = ""
        Dim FieldName As String = ""
        Dim sFieldAlias As String = ""
        Dim tmpDate As DateTime
        Dim ForecastFields As ArrayList
        Dim FieldsForConversion As ArrayList

        If dt Is Nothing Then Return

        ' don't do anything if no PriceList
        ' do nothing if they chose PriceList == none
        ' if no Customer Id field selected we can't convert
        ' if no Product Id field selected we can't convert

        If (Def.PriceList Is Nothing) Then Def.PriceList = "None"
        ' The same Def normalisation and early exits as ApplyMeasureConversion, except that there
        ' is no check on the selected measure.
        If Def.PriceList.Trim = "" Or Def.PriceList.Trim.ToUpper = "NONE" Then Return
        If (Def.CustomerIdField Is Nothing) Then Def.CustomerIdField = ""
        If (Def.CustomerIdField.Trim = "") Then Return
        If (Def.ProductIdField Is Nothing) Then Def.ProductIdField = ""
        If (Def.ProductIdField.Trim = "") Then Return

        pricing = New PriceListFunctions(ForecastDbConnectionObject)
        Try
        pricing.Connect()

        If pricing.IsConnected Then
            pricing.LoadLookupTable(Def.PriceList)

            ForecastFields = GetForecastFields()   ' only want to process the months they selected values for

            FieldsForConversion = New ArrayList

            For Each FieldName In ForecastFields
                sJulian = FieldName
                sJulian = sJulian.ToUpper.Replace("FCST", "")
                tmpDate = JulianToDateTime(CInt(sJulian))
                sFieldAlias = Format(tmpDate, "yyyyMMdd")
                FieldsForConversion.Add(sFieldAlias)
            Next

            ItemRows = dt.Rows.Count

            For Each row In dt.Rows
                CustomerId = ""
                If IsDBNull(row.Item(Def.CustomerIdField)) = False Then CustomerId = CStr(row.Item(Def.CustomerIdField))
                ProductId = ""
                If IsDBNull(row.Item(Def.ProductIdField)) = False Then ProductId = CStr(row.Item(Def.ProductIdField))

                If CustomerId.Trim <> "" And ProductId.Trim <> "" Then
                    For Each sColHead In FieldsForConversion
                        Dollars = 0
                        Units = 0
                        If IsDBNull(row.Item(sColHead)) = False Then Dollars = CDec(row.Item(sColHead))
                        ' Zero and DBNull cells are skipped, so a DBNull cell stays DBNull rather
                        ' than becoming 0.
                        If Dollars <> 0 Then
                            ' NOTE: sColHead is of the form yyyyMMdd, so convert to date first there
                            dateBucket = DateTime.ParseExact(sColHead, "yyyyMMdd", cultureInfo)
                            Price = pricing.GetPrice(CustomerId, ProductId, dateBucket)
                            If Not Price Is Nothing Then
                                If Not (Price.SellingPrice = 0) Then
                                    ' For example, 25 dollars at price 2.5 gives 10 units, and 10
                                    ' at price 3 gives 3.3333 after rounding to four places. A
                                    ' zero price leaves the cell as it was.
                                    Units = Dollars / Price.SellingPrice
                                    If Units <> 0 Then Units = System.Math.Round(Units, 4)
                                    row.Item(sColHead) = Units
                                End If
                            Else
                                ' Writing the dollar value back leaves the cell numerically
                                ' unchanged when no price record exists.
                                row.Item(sColHead) = Dollars    ' if no price information, then units stay the same
                            End If
                        End If
                    Next
                End If

                Lines = Lines + 1
                PercentComplete = CInt(Math.Abs(Lines / ItemRows * 100))

                RaiseEvent ProgressEvent(PercentComplete, "Converting Dollars back to Units...")
            Next

            RaiseEvent ProgressEvent(100, "")

        End If
        Finally
            If Not pricing Is Nothing Then pricing.Cleanup()
            pricing = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns RECORD_ID from the first row of &lt;Def.Id&gt;_FORECAST matching WHEREClause. The
    ''' clause is appended as given, so it must carry its own WHERE keyword. The result is 0 when no
    ''' row matches, when the id is DBNull or when the query returns Nothing.
    ''' </summary>
    Public Function GetForecastRecordId(ByVal WHEREClause As String) As Integer
        Dim ForecastSQL As String = ""
        Dim ForecastDT As DataTable = Nothing
        Dim ErrorMsg As String = ""
        Dim ReturnedRecordId As Integer = 0
        Dim RowDisplay As String = ""
        Dim sFieldName As String = ""
        Dim JustStarting As Boolean = True
        Dim Comma As String = ""
        Dim GroupByFields As String = ""

        If IsForecastDatabaseOpen() = False Then
            Throw New Exception("Forecast database is not open")
        End If

        Try

            ForecastSQL = "SELECT RECORD_ID FROM " & Def.Id & "_FORECAST "
            ForecastSQL = ForecastSQL & WHEREClause

            Log = Log & mNL & "Generated in GetForecastRecordId(): " & mNL & ForecastSQL

            ForecastDT = ForecastDBI.RunQuery(ForecastSQL, 1800, ErrorMsg)

            If Not ForecastDT Is Nothing Then
                If ForecastDT.Rows.Count > 0 Then
                    If Not IsDBNull(ForecastDT.Rows(0).Item("RECORD_ID")) Then
                        ReturnedRecordId = CInt(ForecastDT.Rows(0).Item("RECORD_ID"))
                    End If
                End If
            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in GetForecastRecordId(): " & mNL & "     " & ex.Message
            ForecastDT = Nothing
            Throw ex
        End Try

        Log = Log & mNL & "----------------------------------------------------------" & mNL


        Return ReturnedRecordId

    End Function


    ''' <summary>
    ''' Maps a grid column name back to its forecast database name, the reverse of the aliasing in
    ''' GetForecastData. Only an eight-digit numeric name starting with 18, 19, 20 or 21 is
    ''' converted, to "FCST" plus its Julian value. Any other name, such as CUSTOMER_ID, is returned
    ''' unchanged, and Nothing returns Nothing.
    ''' </summary>
    Public Function ConvertGridFieldToForecastDbField(ByVal GridFieldName As String) As String
        Dim tmpDate As DateTime
        Dim sJulian As String = GridFieldName
        Dim cultureInfo As New System.Globalization.DateTimeFormatInfo

        Try
            If GridFieldName Is Nothing Then Return Nothing
            If IsNumeric(GridFieldName) _
                AndAlso (GridFieldName.Length = 8 And _
                (GridFieldName.StartsWith("18") Or GridFieldName.StartsWith("19") Or GridFieldName.StartsWith("20") Or GridFieldName.StartsWith("21"))) _
             Then
                ' we have a date (formatted as "yyyyMMdd")
                ' convert from this format to julian...
                tmpDate = DateTime.ParseExact(GridFieldName, "yyyyMMdd", cultureInfo)
                sJulian = DateTimeToJulian(tmpDate)
                sJulian = "FCST" & sJulian
            End If
        Catch ex As Exception
            ' A name that passes the digit test but is not a real date, such as 21001301 with
            ' month 13, fails ParseExact and is returned unchanged instead of throwing.
            sJulian = GridFieldName
        End Try

        Return sJulian

    End Function
    ''' <summary>
    ''' Builds a table from RECORD_ID to MODEL_LOG for every row in TableName. A DBNull id is stored
    ''' under -1 and a DBNull log as "".
    ''' </summary>
    Public Function GetForecastModelLogHash(ByVal TableName As String) As Hashtable

        Dim ForecastSQL As String = ""
        Dim ForecastDT As DataTable = Nothing
        Dim ErrorMsg As String = ""
        Dim row As DataRow
        Dim ForecastModelLogHash As New Hashtable
        Dim iRecordId As Integer = 0
        Dim sModelLog As String = ""

        If IsForecastDatabaseOpen() = False Then
            Throw New Exception("Forecast database is not open")
        End If

        Try

            ForecastSQL = "SELECT RECORD_ID, MODEL_LOG"
            ForecastSQL = ForecastSQL & " FROM " & TableName
            Log = Log & mNL & "Generated in GetForecastModelLogHash(): " & mNL & ForecastSQL
            ForecastDT = ForecastDBI.RunQuery(ForecastSQL, 1800, ErrorMsg)
            If Not (ForecastDT Is Nothing) Then
                For Each row In ForecastDT.Rows
                    iRecordId = -1
                    sModelLog = ""
                    If Not IsDBNull(row.Item("RECORD_ID")) Then iRecordId = CInt(row.Item("RECORD_ID"))
                    If Not IsDBNull(row.Item("MODEL_LOG")) Then sModelLog = CStr(row.Item("MODEL_LOG"))
                    ' Hashtable.Item returns Nothing for a missing key, so only the first row for
                    ' each id is kept. A stored "" is not Nothing, so later duplicates are skipped
                    ' even when the first log was empty.
                    If ForecastModelLogHash.Item(iRecordId) Is Nothing Then ForecastModelLogHash.Add(iRecordId, sModelLog)
                Next

            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in GetForecastModelLogHash(): " & mNL & "     " & ex.Message
            ForecastDT = Nothing
            Throw ex
        End Try

        Log = Log & mNL & "----------------------------------------------------------" & mNL


        Return ForecastModelLogHash
    End Function

    ''' <summary>
    ''' Returns each distinct combination of the group fields in &lt;Def.Id&gt;_FORECAST, sorted in
    ''' the same field order. For example, fields REGION and PRODUCT give "SELECT REGION, PRODUCT
    ''' FROM &lt;Id&gt;_FORECAST GROUP BY REGION, PRODUCT ORDER BY REGION, PRODUCT".
    ''' </summary>
    Public Function GetForecastGroupTreeData() As DataTable

        Dim ForecastSQL As String = ""
        Dim ForecastDT As DataTable = Nothing
        Dim ErrorMsg As String = ""
        Dim RowDisplay As String = ""
        Dim sFieldName As String = ""
        Dim JustStarting As Boolean = True
        Dim Comma As String = ""
        Dim GroupByFields As String = ""

        If IsForecastDatabaseOpen() = False Then
            Throw New Exception("Forecast database is not open")
        End If

        Try

            ForecastSQL = "SELECT "

            For Each GroupField In Def.GroupFields
                sFieldName = CStr(GroupField)
                If JustStarting Then
                    JustStarting = False
                    Comma = ""
                Else
                    Comma = ", "
                End If
                ForecastSQL = ForecastSQL & Comma & sFieldName
                GroupByFields = GroupByFields & Comma & sFieldName
            Next

            If Def.GroupFields.Count = 1 Then Comma = ","
            ForecastSQL = ForecastSQL & " FROM " & Def.Id & "_FORECAST"
            ForecastSQL = ForecastSQL & " GROUP BY " & GroupByFields
            ForecastSQL = ForecastSQL & " ORDER BY " & GroupByFields

            Log = Log & mNL & "Generated in GetForecastGroupTreeData(): " & mNL & ForecastSQL

            ForecastDT = ForecastDBI.RunQuery(ForecastSQL, 1800, ErrorMsg)


        Catch ex As Exception
            Log = Log & mNL & "Exception in GetForecastGroupTreeData(): " & mNL & "     " & ex.Message
            ForecastDT = Nothing
            Throw ex
        End Try

        Log = Log & mNL & "----------------------------------------------------------" & mNL

        Return ForecastDT
    End Function

    ''' <summary>
    ''' Deletes the rows matching ForecastWHERE from the model's forecast, temp, up/low and up/low
    ''' temp tables, in that order. ForecastWHERE is appended verbatim, and an empty string clears
    ''' each table entirely. When ShowError is True, each non-empty error text is shown as a message
    ''' box.
    ''' </summary>
    Public Function ClearForecastData(ByVal ForecastWHERE As String, ByVal ShowError As Boolean) As String
        Dim ssql As String = ""
        Dim sErrorOut As String = ""
        Dim Result As Integer = 0

        Try
            ' clear old forecast data (out of model temp <MODEL>_FORECAST
            ssql = ""
            ssql = ssql & "DELETE FROM " & Def.Id & "_FORECAST "
            ssql = ssql & ForecastWHERE
            ' sErrorOut is reused for every statement, so the returned text is whatever the
            ' last statement run left in it. An exception caught by the outer Catch is shown
            ' and its message is returned.
            Result = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, ssql, 1800, sErrorOut)
            ' An exception from this first delete jumps to the outer Catch and skips the three
            ' later deletes.
            If sErrorOut Is Nothing Then sErrorOut = ""
            If sErrorOut.Trim <> "" Then
                If ShowError Then bsMessageBox(sErrorOut, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
            End If

            ' Exceptions from each of the three later deletes are swallowed by their own Catch, so
            ' their messages are neither shown nor returned, and the next delete still runs.
            Try
                ' clear old forecast data (out of model temp <MODEL>_FORECAST_TEMP
                ssql = ""
                ssql = ssql & "DELETE FROM " & Def.Id & "_FORECAST_TEMP "
                ssql = ssql & ForecastWHERE
                Result = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, ssql, 1800, sErrorOut)
                If sErrorOut Is Nothing Then sErrorOut = ""
                If sErrorOut.Trim <> "" Then
                    If ShowError Then bsMessageBox(sErrorOut, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
                End If
            Catch ex As Exception
                ' probably the first time we're doing it so our data is stored in TEMP table and
                ' there is no regular table, so just handle the error but keep going
            End Try

            Try
                ' clear old UpLow forecast data (out of model temp <MODEL>_UPLOW_FORECAST
                ssql = ""
                ssql = ssql & "DELETE FROM " & Def.Id & "_UPLOW_FORECAST "
                ssql = ssql & ForecastWHERE
                Result = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, ssql, 1800, sErrorOut)
                If sErrorOut Is Nothing Then sErrorOut = ""
                If sErrorOut.Trim <> "" Then
                    If ShowError Then bsMessageBox(sErrorOut, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
                End If
            Catch ex As Exception
                ' probably the first time we're doing it so our data is stored in TEMP table and
                ' there is no regular table, so just handle the error but keep going
            End Try

            Try
                ' clear old UpLow forecast data (out of model temp <MODEL>_UPLOW_FORECAST_TEMP
                ssql = ""
                ssql = ssql & "DELETE FROM " & Def.Id & "_UPLOW_FORECAST_TEMP "
                ssql = ssql & ForecastWHERE
                Result = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, ssql, 1800, sErrorOut)
                If sErrorOut Is Nothing Then sErrorOut = ""
                If sErrorOut.Trim <> "" Then
                    If ShowError Then bsMessageBox(sErrorOut, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
                End If
            Catch ex As Exception
                ' probably the first time we're doing it so our data is stored in TEMP table and
                ' there is no regular table, so just handle the error but keep going
            End Try

        Catch ex As Exception
            sErrorOut = ex.Message
            If ShowError Then bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

        Return sErrorOut

    End Function

    ''' <summary>
    ''' Returns True only when the &lt;Def.Id&gt;_EVENTS table exists. It returns False when Def is
    ''' Nothing or when the existence check throws; in that case the message is shown and logged
    ''' instead of being passed on. A closed database still throws.
    ''' </summary>
    Public Function DoesEventsTableExist() As Boolean
        Dim ssql As String = ""
        Dim ErrorMsg As String = ""
        Dim EventsTableExists As Boolean
        Dim selectFields As String = ""

        EventsTableExists = False

        If Def Is Nothing Then Return False

        If Not IsForecastDatabaseOpen() Then
            Log = Log & mNL & "Forecast database is not open in DoesEventsTableExist()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try

            If ForecastDBI.DoesTableExist(Def.Id & "_EVENTS") Then
                EventsTableExists = True
            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in DoesEventsTableExist()" & mNL & "     " & ex.Message
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

        Log = Log & mNL & "----------------------------------------------------------" & mNL

        Return EventsTableExists

    End Function
    ''' <summary>
    ''' Drops &lt;Def.Id&gt;_EVENTS if it exists, running the statement on ForecastDB. Errors
    ''' reported by the call, or thrown during the check or the drop, are shown in a message box
    ''' rather than rethrown. Only a closed database raises an exception to the caller.
    ''' </summary>
    Public Sub DropEventsTable()
        Dim ssql As String = ""
        Dim ErrorMsg As String = ""


        If Def Is Nothing Then Return
        If Not IsForecastDatabaseOpen() Then
            Log = Log & mNL & "Forecast database is not open in DropEventsTable()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try

            If ForecastDBI.DoesTableExist(Def.Id & "_EVENTS") Then
                ' then erase the table
                ssql = "DROP TABLE " & Def.Id & "_EVENTS"

                Log = Log & mNL & "Executing: " & ssql & " in DropEventsTable()" & mNL
                ForecastDBI.RunNonQuery(ForecastDB, ssql, 30, ErrorMsg)
                If ErrorMsg Is Nothing Then ErrorMsg = ""
                If ErrorMsg.Trim <> "" Then
                    bsMessageBox(ErrorMsg, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Errors")
                End If
            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in DropEventsTable: " & mNL & ex.Message & mNL
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

        Log = Log & mNL & "----------------------------------------------------------" & mNL

        Return
    End Sub

#End Region

End Class
