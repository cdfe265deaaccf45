' Keeps price lists in the FCST_PRICELIST table of a forecast database, and copies one chosen list
' into an in-memory SQLite table so prices can be looked up quickly by customer, product and date.
' Connect must run first. It checks the forecast table through the table generator, opens the
' forecast connection held in ForecastDBI and ForecastDB, and opens the in-memory connection held
' in MemDBI and MemDB. Cleanup closes both. LoadLookupTable fills and indexes the memory copy, and
' GetPrice then reads only from it. The other methods list, count, create, copy, delete, load,
' save and generate lists directly against the forecast database, building SQL text with values
' quoted by prep.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Text
Imports System.Collections.ArrayList
Imports System.Collections
Imports System.Web
Imports System.Web.Mail
Imports System.Math
Imports Microsoft.VisualBasic
Imports ELDENIA.Databases.ConnectionInfo
Imports BrasaZa.DatabaseClasses
Imports BrasaZa.FormElements
Imports BrasaZa

Public Class PriceListFunctions
    ''' <summary>
    ''' Helper and open connection for the forecast database. They stay Nothing until Connect runs
    ''' and are set back to Nothing by Cleanup, so every method that uses them needs Connect first.
    ''' </summary>
    Private ForecastDBI As BrasaZa.DatabaseClasses.DBInstance
    Private ForecastDB As DbConnection
    ''' <summary>
    ''' Settings from the constructor. Connect builds its connect string from them, prep reads
    ''' ConnectionType to choose its escaping, and Save reads ConnectionType to decide whether to
    ''' reformat batches for Oracle.
    ''' </summary>
    Private ForecastDbConnectionObject As ConnectionObject
    ''' <summary>
    ''' Helper and connection for the in-memory SQLite database. Its data exists only while MemDB
    ''' stays open, so the table built by LoadLookupTable is gone after Cleanup and must be rebuilt
    ''' after the next Connect.
    ''' </summary>
    Private MemDBI As BrasaZa.DatabaseClasses.DBInstance
    Private MemDB As DbConnection
    ''' <summary>
    ''' Set to True by Connect only when the forecast connection reports Connecting or Open;
    ''' otherwise it keeps the False set by the constructor.
    ''' </summary>
    Private m_IsConnected As Boolean
    Private m_MemConnected As Boolean
    ''' <summary>
    ''' Number of changed rows Save gathers before it runs its statement batches. Unchanged and
    ''' detached rows do not count toward it.
    ''' </summary>
    Private m_RowsPerTransaction As Integer = 1000
    Private m_SQLTemplate As String
    ''' <summary>
    ''' Raised by LoadLookupTable once per source row, with the percent of rows processed so far,
    ''' from 0 to 100.
    ''' </summary>
    Public Event UpdateStatus(ByVal msg As String, ByVal perc As Integer)
    ''' <summary>
    ''' Only stores the connection settings; no connection is opened until Connect.
    ''' </summary>
    Public Sub New(ByVal ConnObject As DBInstance.DatabaseClasses.ConnectionObject)
        m_IsConnected = False
        ForecastDbConnectionObject = ConnObject
    End Sub
    ''' <summary>
    ''' Cleanup closes whatever helper is held here at that time, including one assigned from
    ''' outside.
    ''' </summary>
    Public Property DBInstance() As BrasaZa.DatabaseClasses.DBInstance
        Get
            Return ForecastDBI
        End Get
        Set(ByVal Value As BrasaZa.DatabaseClasses.DBInstance)
            ForecastDBI = Value
        End Set
    End Property
    ''' <summary>
    ''' Cleanup closes and disposes whatever connection is held here at that time, including one
    ''' assigned from outside.
    ''' </summary>
    Public Property Db() As DbConnection
        Get
            Return ForecastDB
        End Get
        Set(ByVal Value As DbConnection)
            ForecastDB = Value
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
    ''' <summary>
    ''' Changing this after Connect changes how prep quotes values and how Save formats batches, but
    ''' not the connection that is already open.
    ''' </summary>
    Public Property ConnectionObject() As ConnectionObject
        Get
            Return ForecastDbConnectionObject
        End Get
        Set(ByVal value As ConnectionObject)
            ForecastDbConnectionObject = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the forecast side first and then the memory side. Each field is set to Nothing after
    ''' use, so a second call finds nothing to close and does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If ForecastDB IsNot Nothing Then
            ForecastDB.Close()
            ' Close has already run, so an error from Dispose is ignored and the field is still
            ' cleared below.
            Try
                ForecastDB.Dispose()
            Catch ex As Exception
                'do nothing;
            End Try
            ForecastDB = Nothing
        End If
        If ForecastDBI IsNot Nothing Then
            ForecastDBI.Close()
            ForecastDBI = Nothing
        End If

        If MemDB IsNot Nothing Then
            MemDB.Close()
            Try
                MemDB.Dispose()
            Catch ex As Exception
                'do nothing;
            End Try
            MemDB = Nothing
        End If
        If MemDBI IsNot Nothing Then
            MemDBI.Close()
            MemDBI = Nothing
        End If

    End Sub
    Public Sub Connect()
        ' A forecast database without the price list table gets it here.
        Dim tableGen As New ForecastPriceListTableGenerator(ForecastDbConnectionObject)
        tableGen.ValidateTable()
        ' The forecast connection opens only after table validation, so the queries in the other
        ' methods find FCST_PRICELIST in place.
        ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString, ForecastDbConnectionObject.ConnectionType)
        ForecastDB = ForecastDBI.Connect
        ' Connecting counts as connected here, as well as Open.
        If ForecastDB.State = ConnectionState.Connecting Or ForecastDB.State = ConnectionState.Open Then
            m_IsConnected = True
        End If

        ' The settings favour fast bulk inserts. Nothing here is written to disk, which fits a
        ' table that LoadLookupTable rebuilds on each call.
        MemDBI = New BrasaZa.DatabaseClasses.DBInstance("Data Source=:memory:;Cache Size=10240000;Page Size=1024;Synchronous=Off", ConnectionTypes.SqlLite)
        MemDB = MemDBI.Connect
        If MemDB.State = ConnectionState.Connecting Or MemDB.State = ConnectionState.Open Then
            m_MemConnected = True
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the in-memory FCST_PRICELIST from one price list. It loads the list from the
    ''' forecast database, drops and recreates the memory table, inserts rows in transactions of 500
    ''' and then indexes the table. If PriceListId is Nothing, dt stays Nothing, so the table is
    ''' recreated empty and no index is made.
    ''' </summary>
    Public Sub LoadLookupTable(ByVal PriceListId As String)
        Dim iRowsReturned As Integer
        Dim sSQL As String = ""
        Dim i As Integer
        Dim dr As DataRow = Nothing
        Dim dt As DataTable = Nothing
        Dim strError As String
        sSQL = ""
        Dim PriceRecord As PriceClass
        Dim sError As String
        Dim cr As ForecastPriceListTableGenerator
        Dim ConnObj As ConnectionObject
        ' Source rows per transaction. For example, 1,234 rows run as transactions after rows 500
        ' and 1,000, and a final one holds the last 234.
        Dim RowsPerExec As Integer = 500
        Dim RowsCounter As Integer = 0
        Dim rowsAffected As Integer
        Dim sql As String = ""
        Dim sqlSB As New StringBuilder
        ' Each generated INSERT ends with a semicolon and CRLF, so one batch string carries many
        ' statements.
        Dim CHR_13_10 As String = vbCr + vbLf
        strError = ""

        Dim counter As Integer = 0
        Dim Total As Integer = 0
        Dim percentage As Integer = 0

        Try
            ' Load returns only the rows of this list from the forecast database.
            If PriceListId IsNot Nothing Then dt = Load(PriceListId)

            ConnObj = New ConnectionObject
            ConnObj.ConnectionType = ConnectionTypes.SqlLite
            ConnObj.Server = ":memory:"

            ' This SQLite-typed connection object is used only to get CREATE TABLE text from the
            ' generator in the memory database's dialect.
            cr = New ForecastPriceListTableGenerator(ConnObj)
            sSQL = cr.BuildPriceListTableCreateSQL
            cr = Nothing

            ' Dropping first lets a repeated call start from an empty table. The error from this
            ' DROP, for example on the first call when no table exists yet, is not checked.
            MemDBI.RunNonQuery(MemDB, "DROP TABLE FCST_PRICELIST", 30, strError)
            MemDBI.RunNonQuery(MemDB, sSQL, 30, strError)

            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Total = dt.Rows.Count
                For Each dr In dt.Rows
                    PriceRecord = New PriceClass
                    If Not IsDBNull(dr("CUSTOMER_ID")) Then
                        PriceRecord.CustomerId = CType(dr("CUSTOMER_ID"), String)
                        ' Keys are stored in upper case, and GetPrice upper-cases its arguments
                        ' too, so lookups ignore case.
                        PriceRecord.CustomerId = PriceRecord.CustomerId.ToUpper
                    End If
                    If Not IsDBNull(dr("PRODUCT_ID")) Then
                        PriceRecord.ProductId = CType(dr("PRODUCT_ID"), String)
                        PriceRecord.ProductId = PriceRecord.ProductId.ToUpper
                    End If
                    If Not IsDBNull(dr("SELLING_PRICE")) Then PriceRecord.SellingPrice = CType(dr("SELLING_PRICE"), Decimal)
                    If Not IsDBNull(dr("STANDARD_COST")) Then PriceRecord.Cost = CType(dr("STANDARD_COST"), Decimal)
                    If Not IsDBNull(dr("EFFECTIVE_FROM_DATE")) Then PriceRecord.EffFromDate = CType(dr("EFFECTIVE_FROM_DATE"), Date)
                    If Not IsDBNull(dr("EFFECTIVE_TO_DATE")) Then PriceRecord.EffToDate = CType(dr("EFFECTIVE_TO_DATE"), Date)

                    ' Only rows with a non-blank customer and product are written. Dates are
                    ' written as year-month-day, zero-padded, so comparing them as text in
                    ' GetPrice gives date order.
                    If PriceRecord.CustomerId.Trim <> "" And PriceRecord.ProductId.Trim <> "" Then
                        sqlSB.Append("INSERT INTO FCST_PRICELIST(CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE) VALUES(")
                        sqlSB.Append(prep(PriceRecord.CustomerId.ToUpper))
                        sqlSB.Append(",")
                        sqlSB.Append(prep(PriceRecord.ProductId.ToUpper))
                        sqlSB.Append(",")
                        ' The invariant culture always writes a point as the decimal separator.
                        ' Under a comma-decimal culture, 12.5 would otherwise appear as "12,5",
                        ' which SQL would read as two values.
                        sqlSB.Append(PriceRecord.SellingPrice.ToString(System.Globalization.CultureInfo.InvariantCulture))
                        sqlSB.Append(",")
                        sqlSB.Append(PriceRecord.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture))
                        sqlSB.Append(",")
                        sqlSB.Append(prep(Format(PriceRecord.EffFromDate, "yyyy-MM-dd")))
                        sqlSB.Append(",")
                        sqlSB.Append(prep(Format(PriceRecord.EffToDate, "yyyy-MM-dd")))
                        sqlSB.Append(");" + CHR_13_10)
                    End If

                    ' The counter counts every source row, including skipped ones, so a batch may
                    ' hold fewer than 500 INSERTs.
                    RowsCounter = RowsCounter + 1
                    'Exec
                    If RowsCounter >= RowsPerExec Then
                        RowsCounter = 0
                        sql = sqlSB.ToString
                        ' The builder is emptied before the batch runs, so the next batch starts
                        ' clean whatever the outcome.
                        sqlSB.Length = 0
                        rowsAffected = MemDBI.RunNonQueryInTransaction(MemDB, sql, 240, strError)
                        If strError Is Nothing Then strError = ""
                        ' An error is raised only when the batch actually contained SQL. A batch
                        ' made only of skipped rows does not throw on leftover error text.
                        If sql.Trim <> "" AndAlso strError.Trim <> "" Then Throw New Exception(strError)
                    End If
                    counter = counter + 1
                    ' The percentage is counter divided by Total, times 100, converted to Integer
                    ' with VB rounding. With 3 rows, the steps are 33, 67 and 100. Abs has no
                    ' effect, because both numbers are positive.
                    percentage = CType(Abs(CType(counter, Double) / CType(Total, Double) * 100), Integer)
                    RaiseEvent UpdateStatus("Loading Price List...", percentage)
                Next

                ' Runs the rows added since the last full batch. When Total is an exact multiple
                ' of 500, sql is empty here and the error check is skipped.
                sql = sqlSB.ToString
                rowsAffected = MemDBI.RunNonQueryInTransaction(MemDB, sql, 240, strError)
                If strError Is Nothing Then strError = ""
                If sql.Trim <> "" AndAlso strError.Trim <> "" Then Throw New Exception(strError)
                'set the indexes
                sSQL = ""
                ' The index covers exactly the columns GetPrice filters on. It is built after all
                ' inserts, so the inserts do not have to update it row by row.
                sSQL = "CREATE INDEX PriceListIdx ON FCST_PRICELIST(CUSTOMER_ID, PRODUCT_ID, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE)"
                rowsAffected = MemDBI.RunNonQuery(MemDB, sSQL, 240, strError)
                If strError Is Nothing Then strError = ""
                If strError.Trim <> "" Then Throw New Exception(strError)
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If sqlSB IsNot Nothing Then
                sqlSB.Length = 0
                sqlSB = Nothing
            End If
            dt = Nothing
            dr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the price row for a customer and product whose effective range contains ForDate,
    ''' inclusive at both ends, reading only the memory table, so LoadLookupTable must have run. It
    ''' returns Nothing when no row matches, when the query reports an error, or when any exception
    ''' occurs.
    ''' </summary>
    Public Function GetPrice(ByVal CustomerId As String, ByVal ProductId As String, ByVal ForDate As Date) As PriceClass
        Dim result As PriceClass = Nothing
        Dim sSQL As String = ""
        Dim sArr As New StringBuilder
        Dim CHR_13_10 As String = vbCr + vbLf
        Dim dbRdr As DbDataReader = Nothing
        Dim strError As String = ""
        Dim dt As DataTable
        Dim dr As DataRow = Nothing
        Dim dateStr As String = ""
        Try
            ' ForDate is formatted the same way LoadLookupTable wrote the stored dates, so the
            ' text comparisons below follow date order.
            dateStr = prep(Microsoft.VisualBasic.Format(ForDate, "yyyy-MM-dd"))
            sArr.Append("SELECT * FROM FCST_PRICELIST WHERE ")
            sArr.Append("CUSTOMER_ID = ")
            sArr.Append(prep(CustomerId.ToUpper))
            sArr.Append(" AND ")
            sArr.Append("PRODUCT_ID = ")
            sArr.Append(prep(ProductId.ToUpper))
            sArr.Append(" AND ")
            sArr.Append("(")
            sArr.Append(dateStr)
            sArr.Append(" >= EFFECTIVE_FROM_DATE")
            sArr.Append(" AND ")
            sArr.Append(dateStr)
            sArr.Append(" <= EFFECTIVE_TO_DATE")
            sArr.Append(")")
            sSQL = sArr.ToString

            dbRdr = MemDBI.RunQueryGetReader(sSQL, 10, strError)
            If strError Is Nothing Then strError = ""
            If strError.Trim <> "" Then
                result = Nothing
                Return result
            End If

            ' Only the first matching row is read. There is no ORDER BY, so when ranges overlap,
            ' the database decides which row is returned.
            If dbRdr IsNot Nothing AndAlso dbRdr.HasRows Then
                dbRdr.Read()
                result = New PriceClass
                If Not IsDBNull(dbRdr("CUSTOMER_ID")) Then result.CustomerId = CType(dbRdr("CUSTOMER_ID"), String)
                If Not IsDBNull(dbRdr("PRODUCT_ID")) Then result.ProductId = CType(dbRdr("PRODUCT_ID"), String)
                If Not IsDBNull(dbRdr("SELLING_PRICE")) Then result.SellingPrice = CType(dbRdr("SELLING_PRICE"), Decimal)
                If Not IsDBNull(dbRdr("STANDARD_COST")) Then result.Cost = CType(dbRdr("STANDARD_COST"), Decimal)
                If Not IsDBNull(dbRdr("EFFECTIVE_FROM_DATE")) Then result.EffFromDate = CType(dbRdr("EFFECTIVE_FROM_DATE"), Date)
                If Not IsDBNull(dbRdr("EFFECTIVE_TO_DATE")) Then result.EffToDate = CType(dbRdr("EFFECTIVE_TO_DATE"), Date)
            End If
        Catch ex As Exception
            result = Nothing
        Finally
            If sArr IsNot Nothing Then
                sArr.Length = 0
                sArr = Nothing
            End If
            ' Finally also runs on the early Return after a query error, so the reader is closed
            ' on every path that opened it.
            If dbRdr IsNot Nothing Then
                dbRdr.Close()
                dbRdr = Nothing
            End If
            dr = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns the distinct PRICELIST_ID values in the forecast database, using GROUP BY. Null and
    ''' blank ids are left out, and an empty table gives an empty list. Rows are read before the
    ''' error check, so a reported error discards any partial result by throwing.
    ''' </summary>
    Public Function GetUniquePriceListNames() As ArrayList
        Dim dt As DataTable = Nothing
        Dim dr As DataRow
        Dim errStr As String = ""
        Dim result As New ArrayList
        Dim sSQL As String
        Dim plId As String = ""
        sSQL = "SELECT PRICELIST_ID FROM FCST_PRICELIST GROUP BY PRICELIST_ID"
        dt = ForecastDBI.RunQuery(sSQL, 180, errStr)
        If dt IsNot Nothing AndAlso dt.Rows IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            For Each dr In dt.Rows
                plId = ""
                If Not IsDBNull(dr(0)) Then plId = CType(dr(0), String)
                ' In VB, comparing a string with Nothing also matches the empty string. Either
                ' way, plId is not null before Trim runs.
                If plId = Nothing Then plId = ""
                If plId.Trim <> "" Then result.Add(plId)
            Next
        End If

        If errStr Is Nothing Then errStr = ""
        If errStr.Trim <> "" Then
            Throw New Exception(errStr)
        End If

        Return result
    End Function
    ''' <summary>
    ''' Compares names without regard to case by upper-casing both sides. When at least one list
    ''' exists, PriceListId must not be Nothing, because ToUpper is called on it for each name.
    ''' </summary>
    Public Function DoesPriceListExist(ByVal PriceListId As String) As Boolean
        Dim sName As String = ""
        Dim bResult As Boolean = False
        Dim SceArray As ArrayList = GetUniquePriceListNames()
        If SceArray Is Nothing Then Return bResult

        ' Stops at the first match; names from GetUniquePriceListNames are already distinct.
        For Each sName In SceArray
            If sName.ToUpper = PriceListId.ToUpper Then
                bResult = True
                Exit For
            End If
        Next
        Return bResult
    End Function
    ''' <summary>
    ''' Inserts a row with only PRICELIST_ID set, so the new list shows up in
    ''' GetUniquePriceListNames before it has any prices. The other columns get the table's
    ''' defaults. This row is also counted by CountOf(PriceListId) and copied by DuplicatePriceList.
    ''' </summary>
    Public Sub CreatePriceList(ByVal PriceListId As String)
        Dim errString As String = ""
        Dim i As Integer
        Dim sql As String
        Dim LookupValue As String = ""
        Dim LookupDs As New ArrayList

        sql = "INSERT INTO FCST_PRICELIST(PRICELIST_ID) VALUES(" + prep(PriceListId) + ")"
        i = ForecastDBI.RunNonQuery(ForecastDB, sql, 240, errString)
        If errString Is Nothing Then errString = ""
        If errString.Trim <> "" Then
            Throw New Exception(errString)
        End If
    End Sub
    ''' <summary>
    ''' Removes every row of the list, including the row added by CreatePriceList. A list that does
    ''' not exist simply affects no rows, which is not treated as an error.
    ''' </summary>
    Public Sub DeletePriceList(ByVal PriceListId As String)
        Dim errString As String = ""
        Dim i As Integer
        Dim sql As String
        Dim LookupValue As String = ""
        Dim LookupDs As New ArrayList

        sql = "DELETE FROM FCST_PRICELIST WHERE PRICELIST_ID = " + prep(PriceListId)
        i = ForecastDBI.RunNonQuery(ForecastDB, sql, 240, errString)
        If errString Is Nothing Then errString = ""
        If errString.Trim <> "" Then
            Throw New Exception(errString)
        End If
    End Sub
    ''' <summary>
    ''' Counts rows matching all three keys exactly as given. Unlike GetPrice, nothing is
    ''' upper-cased here. Returns 0 when no row matches.
    ''' </summary>
    Public Function CountOf(ByVal PriceListId As String, ByVal CustomerId As String, ByVal ProductId As String) As Integer
        Dim dr As DataRow
        Dim dt As DataTable = Nothing
        Dim strError As String = ""
        Dim sql As String
        Dim CHR_13_10 As String = vbCr + vbLf
        Dim result As Integer = 0
        Dim LookupDs As New ArrayList
        Dim newRow As DataRow
        Dim LookupValue As String = ""

        sql = "SELECT COUNT(*) As COUNTER FROM FCST_PRICELIST" + CHR_13_10
        sql += " WHERE " + CHR_13_10
        sql += "PRICELIST_ID = " + prep(PriceListId) + " AND "
        sql += "CUSTOMER_ID = " + prep(CustomerId) + " AND "
        sql += "PRODUCT_ID = " + prep(ProductId)

        dt = ForecastDBI.RunQuery(sql, 30, strError)
        If dt IsNot Nothing AndAlso dt.Rows IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            dr = dt.Rows(0)
            If Not IsDBNull(dr(0)) Then result = CInt(dr(0))
        End If

        If strError Is Nothing Then strError = ""
        If strError.Trim <> "" Then
            Throw New Exception(strError)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Counts every row of the list, including the row added by CreatePriceList, so a newly created
    ''' list with no prices counts as 1.
    ''' </summary>
    Public Function CountOf(ByVal PriceListId As String) As Integer
        Dim dr As DataRow
        Dim dt As DataTable = Nothing
        Dim strError As String = ""
        Dim sql As String
        Dim CHR_13_10 As String = vbCr + vbLf
        Dim result As Integer = 0
        Dim LookupDs As New ArrayList
        Dim newRow As DataRow
        Dim LookupValue As String = ""

        sql = "SELECT COUNT(*) As COUNTER FROM FCST_PRICELIST" + CHR_13_10
        sql += " WHERE " + CHR_13_10
        sql += "PRICELIST_ID = " + prep(PriceListId)

        dt = ForecastDBI.RunQuery(sql, 30, strError)
        If dt IsNot Nothing AndAlso dt.Rows IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            dr = dt.Rows(0)
            If Not IsDBNull(dr(0)) Then result = CInt(dr(0))
        End If

        If strError Is Nothing Then strError = ""
        If strError.Trim <> "" Then
            Throw New Exception(strError)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Copies every row of PriceListId under NewPriceListId in a single INSERT ... SELECT and
    ''' returns the affected count reported by the helper. The target id is not checked, so copying
    ''' onto an existing list adds rows to it.
    ''' </summary>
    Public Function DuplicatePriceList(ByVal PriceListId As String, ByVal NewPriceListId As String) As Integer
        Dim dt As DataTable = Nothing
        Dim strError As String = ""
        Dim sql As String
        Dim result As Integer = 0
        sql = ""
        sql = "INSERT INTO FCST_PRICELIST(PRICELIST_ID, CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE) "
        sql += "SELECT " + prep(NewPriceListId) + ", CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE FROM FCST_PRICELIST WHERE PRICELIST_ID = " + prep(PriceListId)
        result = ForecastDBI.RunNonQuery(ForecastDB, sql, 180, strError)
        If strError Is Nothing Then strError = ""
        If strError.Trim <> "" Then
            Throw New Exception(strError)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns every row of every list and throws if the helper reports an error.
    ''' </summary>
    Public Function Load() As DataTable
        Dim dt As DataTable = Nothing
        Dim strError As String = ""
        Dim sql As String = ""

        sql = "SELECT PRICELIST_ID, CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE FROM FCST_PRICELIST"
        dt = ForecastDBI.RunQuery(sql, 180, strError)
        If strError Is Nothing Then strError = ""
        If strError.Trim <> "" Then
            Throw New Exception(strError)
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Returns the rows of one list. LoadLookupTable uses it as its source, and its table can be
    ''' edited and passed back to Save.
    ''' </summary>
    Public Function Load(ByVal PriceListId As String) As DataTable
        Dim dt As DataTable = Nothing
        Dim strError As String = ""
        Dim sql As String = ""

        sql = "SELECT PRICELIST_ID, CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE FROM FCST_PRICELIST "
        sql += "WHERE PRICELIST_ID = " + prep(PriceListId)

        dt = ForecastDBI.RunQuery(sql, 180, strError)
        If strError Is Nothing Then strError = ""
        If strError.Trim <> "" Then
            Throw New Exception(strError)
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Writes the pending changes of dt to the forecast database. Rows are turned into DELETE,
    ''' INSERT and UPDATE text in three builders. Every m_RowsPerTransaction changed rows, the
    ''' builders run in that order, and the loop stops at the first batch that reports an error. The
    ''' method returns a readable "OK" summary with counts, or "ERROR:" followed by the collected
    ''' error texts. AcceptChanges is never called, so the row states of dt stay as they were.
    ''' </summary>
    Public Function Save(ByVal dt As DataTable, ByVal DbDateFormat As String) As String
        Dim sSql As String = ""
        Dim CHR_13_10 As String = vbCr + vbLf
        Dim InsertAll As New StringBuilder
        Dim UpdateAll As New StringBuilder
        Dim DeleteAll As New StringBuilder
        Dim iRowsEffected As Integer
        Dim strErrOneStmt As String = ""
        Dim strErrAll As String = ""
        Dim rowsDeleted As Integer = 0
        Dim rowsUpdated As Integer = 0
        Dim rowsInserted As Integer = 0
        Dim iCounter As Integer = 0
        Dim Def As ForecastDefinition
        Dim dRow As DataRow
        Dim bProblem As Boolean = False
        Dim RowsPerExec As Integer
        Dim priceListId As String = ""
        Dim customerId As String = ""
        Dim productId As String = ""
        Dim custPriceList As Decimal = 0
        Dim standardCost As Decimal = 0
        Dim effFromDate As String = ""
        Dim effToDate As String = ""
        If dt IsNot Nothing Then
            For Each dRow In dt.Rows
                priceListId = ""
                customerId = ""
                productId = ""
                custPriceList = 0
                standardCost = 0
                ' Missing dates fall back to a fixed start date and Date.MaxValue, both formatted
                ' with DbDateFormat. The day and month in the start literal are both 1, so
                ' month-first and day-first cultures parse it the same way.
                Dim inFrom As Date = CDate("01/01/1990")
                effFromDate = Format(inFrom, DbDateFormat)
                Dim inTo As Date = Date.MaxValue.Date
                effToDate = Format(inTo, DbDateFormat)
                ' Only Added, Modified and Deleted rows produce SQL.
                If dRow.RowState <> DataRowState.Unchanged And dRow.RowState <> DataRowState.Detached Then
                    ' A deleted row exposes only its Original version; reading its current values
                    ' would throw, so every field is read from Original.
                    If dRow.RowState = DataRowState.Deleted Then
                        If Not IsDBNull(dRow("PRICELIST_ID", DataRowVersion.Original)) Then priceListId = CType(dRow("PRICELIST_ID", DataRowVersion.Original), String)
                        If Not IsDBNull(dRow("CUSTOMER_ID", DataRowVersion.Original)) Then customerId = CType(dRow("CUSTOMER_ID", DataRowVersion.Original), String)
                        If Not IsDBNull(dRow("PRODUCT_ID", DataRowVersion.Original)) Then productId = CType(dRow("PRODUCT_ID", DataRowVersion.Original), String)
                        If Not IsDBNull(dRow("SELLING_PRICE", DataRowVersion.Original)) Then custPriceList = CType(dRow("SELLING_PRICE", DataRowVersion.Original), Decimal)
                        If Not IsDBNull(dRow("STANDARD_COST", DataRowVersion.Original)) Then standardCost = CType(dRow("STANDARD_COST", DataRowVersion.Original), Decimal)
                        If Not IsDBNull(dRow("EFFECTIVE_FROM_DATE", DataRowVersion.Original)) Then effFromDate = CType(dRow("EFFECTIVE_FROM_DATE", DataRowVersion.Original), String)
                        If Not IsDBNull(dRow("EFFECTIVE_TO_DATE", DataRowVersion.Original)) Then effToDate = CType(dRow("EFFECTIVE_TO_DATE", DataRowVersion.Original), String)
                    Else
                        If Not IsDBNull(dRow("PRICELIST_ID")) Then priceListId = CType(dRow("PRICELIST_ID"), String)
                        If Not IsDBNull(dRow("CUSTOMER_ID")) Then customerId = CType(dRow("CUSTOMER_ID"), String)
                        If Not IsDBNull(dRow("PRODUCT_ID")) Then productId = CType(dRow("PRODUCT_ID"), String)
                        If Not IsDBNull(dRow("SELLING_PRICE")) Then custPriceList = CType(dRow("SELLING_PRICE"), Decimal)
                        If Not IsDBNull(dRow("STANDARD_COST")) Then standardCost = CType(dRow("STANDARD_COST"), Decimal)
                        If Not IsDBNull(dRow("EFFECTIVE_FROM_DATE")) Then effFromDate = CType(dRow("EFFECTIVE_FROM_DATE"), String)
                        If Not IsDBNull(dRow("EFFECTIVE_TO_DATE")) Then effToDate = CType(dRow("EFFECTIVE_TO_DATE"), String)
                    End If
                    If dRow.RowState = DataRowState.Added Then
                        sSql = ""
                        sSql += "INSERT INTO FCST_PRICELIST(PRICELIST_ID, CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE) VALUES("
                        sSql += prep(priceListId) + ","
                        sSql += prep(customerId) + ","
                        sSql += prep(productId) + ","
                        sSql += custPriceList.ToString(System.Globalization.CultureInfo.InvariantCulture) + ","
                        sSql += standardCost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ","
                        ' FormatDate converts whatever date text the row holds into DbDateFormat.
                        ' Text it cannot parse is written unchanged.
                        sSql += prep(FormatDate(effFromDate, DbDateFormat)) + ","
                        sSql += prep(FormatDate(effToDate, DbDateFormat))
                        sSql += "); "
                        InsertAll.Append(sSql + CHR_13_10)
                    End If

                    ' The WHERE clause uses the original keys, so a row whose key columns were
                    ' edited still finds its stored record. The date columns are not in the WHERE
                    ' clause, so every date range for that key triple receives the same values.
                    If dRow.RowState = DataRowState.Modified Then
                        Dim origPriceListId As String = ""
                        Dim origCustomerId As String = ""
                        Dim origProductId As String = ""
                        If Not IsDBNull(dRow("PRICELIST_ID", DataRowVersion.Original)) Then origPriceListId = CType(dRow("PRICELIST_ID", DataRowVersion.Original), String)
                        If Not IsDBNull(dRow("CUSTOMER_ID", DataRowVersion.Original)) Then origCustomerId = CType(dRow("CUSTOMER_ID", DataRowVersion.Original), String)
                        If Not IsDBNull(dRow("PRODUCT_ID", DataRowVersion.Original)) Then origProductId = CType(dRow("PRODUCT_ID", DataRowVersion.Original), String)
                        sSql = ""
                        sSql += "UPDATE FCST_PRICELIST SET "
                        sSql += "PRICELIST_ID = " + prep(priceListId) + ","
                        sSql += "CUSTOMER_ID = " + prep(customerId) + ","
                        sSql += "PRODUCT_ID = " + prep(productId) + ","
                        sSql += "SELLING_PRICE = " + custPriceList.ToString(System.Globalization.CultureInfo.InvariantCulture) + ","
                        sSql += "STANDARD_COST = " + standardCost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ","
                        sSql += "EFFECTIVE_FROM_DATE = " + prep(FormatDate(effFromDate, DbDateFormat)) + ","
                        sSql += "EFFECTIVE_TO_DATE = " + prep(FormatDate(effToDate, DbDateFormat))
                        sSql += " WHERE "
                        sSql += "PRICELIST_ID = " + prep(origPriceListId) + " AND "
                        sSql += "CUSTOMER_ID = " + prep(origCustomerId) + " AND "
                        sSql += "PRODUCT_ID = " + prep(origProductId)
                        sSql += "; "
                        UpdateAll.Append(sSql + CHR_13_10)
                    End If

                    ' Like the UPDATE, this removes every date range stored for the customer,
                    ' product and list of the deleted row.
                    If dRow.RowState = DataRowState.Deleted Then
                        sSql = ""
                        sSql += "DELETE FROM FCST_PRICELIST"
                        sSql += " WHERE "
                        sSql += "PRICELIST_ID = " + prep(priceListId) + " AND "
                        sSql += "CUSTOMER_ID = " + prep(customerId) + " AND "
                        sSql += "PRODUCT_ID = " + prep(productId)
                        sSql += "; "
                        DeleteAll.Append(sSql + CHR_13_10)
                    End If
                    ' Counts only rows that produced SQL. For example, 2,500 changed rows flush
                    ' here at 1,000 and 2,000, and the final 500 run after the loop.
                    iCounter += 1
                    If iCounter >= m_RowsPerTransaction Then
                        iCounter = 0
                        ' Deletes run before inserts, so a row deleted and added again with the
                        ' same keys in one save is not removed after it is inserted.
                        sSql = DeleteAll.ToString
                        DeleteAll.Length = 0
                        If sSql Is Nothing Then sSql = ""
                        If sSql.Trim <> "" Then
                            ' For Oracle, the batch text is passed through the helper's
                            ' FormatBatchSQLForOracle before it runs. Other connection types run
                            ' the semicolon-separated text as built.
                            If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
                                sSql = ForecastDBI.FormatBatchSQLForOracle(sSql)
                            End If
                            iRowsEffected = ForecastDBI.RunNonQuery(ForecastDB, sSql, 240, strErrOneStmt)
                            rowsDeleted += iRowsEffected
                            If strErrOneStmt Is Nothing Then strErrOneStmt = ""
                            ' Error texts from all batches are joined into one string, which
                            ' becomes the body of the "ERROR:" result.
                            strErrAll = strErrAll + strErrOneStmt
                        End If

                        sSql = InsertAll.ToString
                        InsertAll.Length = 0
                        If sSql Is Nothing Then sSql = ""
                        If sSql.Trim <> "" Then
                            If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
                                sSql = ForecastDBI.FormatBatchSQLForOracle(sSql)
                            End If
                            iRowsEffected = ForecastDBI.RunNonQuery(ForecastDB, sSql, 240, strErrOneStmt)
                            rowsInserted += iRowsEffected
                            If strErrOneStmt Is Nothing Then strErrOneStmt = ""
                            strErrAll = strErrAll + strErrOneStmt
                        End If

                        sSql = UpdateAll.ToString
                        UpdateAll.Length = 0
                        If sSql Is Nothing Then sSql = ""
                        If sSql.Trim <> "" Then
                            If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
                                sSql = ForecastDBI.FormatBatchSQLForOracle(sSql)
                            End If
                            iRowsEffected = ForecastDBI.RunNonQuery(ForecastDB, sSql, 240, strErrOneStmt)
                            rowsUpdated += iRowsEffected
                            If strErrOneStmt Is Nothing Then strErrOneStmt = ""
                            strErrAll = strErrAll + strErrOneStmt
                        End If

                        If strErrAll Is Nothing Then strErrAll = ""
                        ' Remaining rows are never visited. Because bProblem skips the final
                        ' flush, any statements already gathered in the builders are dropped too.
                        If strErrAll.Trim <> "" Then
                            bProblem = True
                            Exit For
                        End If

                    End If
                End If
            Next

            'clean up
            If bProblem = False Then
                ' Final flush of the last partial batch, in the same delete, insert, update order.
                sSql = DeleteAll.ToString
                DeleteAll.Length = 0
                If sSql Is Nothing Then sSql = ""
                If sSql.Trim <> "" Then
                    If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
                        sSql = ForecastDBI.FormatBatchSQLForOracle(sSql)
                    End If
                    iRowsEffected = ForecastDBI.RunNonQuery(ForecastDB, sSql, 240, strErrOneStmt)
                    rowsDeleted += iRowsEffected
                    If strErrOneStmt Is Nothing Then strErrOneStmt = ""
                    strErrAll = strErrAll + strErrOneStmt
                End If

                sSql = InsertAll.ToString
                InsertAll.Length = 0
                If sSql Is Nothing Then sSql = ""
                If sSql.Trim <> "" Then
                    If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
                        sSql = ForecastDBI.FormatBatchSQLForOracle(sSql)
                    End If
                    iRowsEffected = ForecastDBI.RunNonQuery(ForecastDB, sSql, 240, strErrOneStmt)
                    rowsInserted += iRowsEffected
                    If strErrOneStmt Is Nothing Then strErrOneStmt = ""
                    strErrAll = strErrAll + strErrOneStmt
                End If

                sSql = UpdateAll.ToString
                UpdateAll.Length = 0
                If sSql Is Nothing Then sSql = ""
                If sSql.Trim <> "" Then
                    If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.Oracle Then
                        sSql = ForecastDBI.FormatBatchSQLForOracle(sSql)
                    End If
                    iRowsEffected = ForecastDBI.RunNonQuery(ForecastDB, sSql, 240, strErrOneStmt)
                    rowsUpdated += iRowsEffected
                    If strErrOneStmt Is Nothing Then strErrOneStmt = ""
                    strErrAll = strErrAll + strErrOneStmt
                End If
            End If

            If strErrAll Is Nothing Then strErrAll = ""
            ' The counts are the affected-row totals reported by the helper, summed over all
            ' batches.
            If strErrAll.Trim = "" Then
                strErrAll = "OK" + CHR_13_10 + CHR_13_10
                strErrAll = strErrAll + "Records Added:   " + rowsInserted.ToString + CHR_13_10
                strErrAll = strErrAll + "Records Updated: " + rowsUpdated.ToString + CHR_13_10
                strErrAll = strErrAll + "Records Deleted: " + rowsDeleted.ToString + CHR_13_10
            Else
                strErrAll = "ERROR:" + CHR_13_10 + CHR_13_10 + strErrAll
            End If
            Return strErrAll
        Else
            ' A Nothing table is treated as a save with nothing to do, and returns the OK summary
            ' with zero counts.
            strErrAll = "OK" + CHR_13_10 + CHR_13_10
            strErrAll = strErrAll + "Records Added:   0" + CHR_13_10
            strErrAll = strErrAll + "Records Updated: 0" + CHR_13_10
            strErrAll = strErrAll + "Records Deleted: 0" + CHR_13_10
            Return strErrAll
        End If

    End Function
    ''' <summary>
    ''' Creates a price list from history data in the table named Def.Id + "_FORECAST". It inserts
    ''' one row per customer and product, with the average unit price, zero cost and a wide
    ''' effective range, in a single INSERT ... SELECT. It returns the affected count and throws if
    ''' the helper reports an error.
    ''' </summary>
    Public Function GenerateFromHistory(ByVal newPriceListName As String, ByVal Def As ForecastDefinition) As Integer
        Dim strError As String = ""
        Dim sql As String = ""
        Dim dt As DataTable = Nothing
        Dim result As Integer = 0
        Dim CHR_13_10 As String = vbCr + vbLf
        Dim DateFieldFormatStr As String = "MM/dd/yyyy"
        Dim gen As ForecastGeneratorRw
        Dim genDef As ForecastDefinition = Nothing
        ' The generator is built with a Nothing definition only to read HistoryName, the DATA_TYPE
        ' value that marks history rows, and is cleaned up right away.
        gen = New ForecastGeneratorRw(genDef, ForecastDbConnectionObject, "System")
        Dim historyname As String = gen.HistoryName
        gen.CleanUp()
        gen = Nothing

        ' Replaces the initial format, so the dates below follow the connection's default date
        ' format.
        DateFieldFormatStr = ForecastDbConnectionObject.DefaultDateFormat
        Dim inDate As Date
        Dim FieldValue As String = ""
        sql = ""
        sql = "INSERT INTO FCST_PRICELIST(PRICELIST_ID, CUSTOMER_ID, PRODUCT_ID, SELLING_PRICE, STANDARD_COST, EFFECTIVE_FROM_DATE, EFFECTIVE_TO_DATE) "
        sql += "SELECT " + prep(newPriceListName) + " As PRICELIST_ID, " + CHR_13_10
        ' The Def field names go into the SQL as column expressions, without quoting.
        sql += Def.CustomerIdField + " As CUSTOMER_ID, " + CHR_13_10
        sql += Def.ProductIdField + " As PRODUCT_ID, " + CHR_13_10
        ' A zero unit count becomes NULL, which avoids division by zero and makes AVG skip that
        ' row. AVG takes the mean of the per-row unit prices, not a weighted price. For rows with
        ' 100 dollars for 10 units and 30 dollars for 1 unit, it gives (10 + 30) / 2 = 20, not 130
        ' / 11. A pair whose rows all have zero units gets a NULL price.
        sql += "AVG(" + Def.SalesDollarsField + " / (CASE WHEN " + Def.SalesUnitsField + " = 0 THEN NULL ELSE " + Def.SalesUnitsField + " END)) As SELLING_PRICE, " + CHR_13_10
        sql += "0 As STANDARD_COST, " + CHR_13_10
        ' A fixed start date and Date.MaxValue as the end give the new list an open-ended
        ' effective range.
        inDate = New Date(2000, 1, 1)
        FieldValue = Microsoft.VisualBasic.Format(inDate, DateFieldFormatStr)
        ' These date values are wrapped in quotes directly rather than through prep.
        sql += "'" + FieldValue + "' As EFFECTIVE_FROM_DATE, " + CHR_13_10
        inDate = Date.MaxValue.Date
        FieldValue = Microsoft.VisualBasic.Format(inDate, DateFieldFormatStr)
        sql += "'" + FieldValue + "' As EFFECTIVE_TO_DATE " + CHR_13_10
        sql += "FROM " + Def.Id + "_FORECAST " + CHR_13_10
        sql += "WHERE DATA_TYPE = " + prep(historyname) + " " + CHR_13_10
        sql += "GROUP BY " + Def.CustomerIdField + ", " + Def.ProductIdField
        result = ForecastDBI.RunNonQuery(ForecastDB, sql, 180, strError)
        If strError Is Nothing Then strError = ""
        If strError.Trim <> "" Then
            Throw New Exception(strError)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Parses the text with CDate under the current culture and reformats it with DbDateFormat. If
    ''' parsing fails, the original text is returned so the statement still carries a value.
    ''' </summary>
    Private Function FormatDate(ByVal DateAsString As String, ByVal DbDateFormat As String) As String
        Dim d As Date
        Dim result As String = DateAsString
        Try
            d = CDate(DateAsString)
            result = Format(d, DbDateFormat)
        Catch ex As Exception
            result = DateAsString
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Turns a value into a quoted SQL string literal by doubling single quotes. For example, it's
    ''' becomes 'it''s'. val must not be Nothing, because Replace is called on it.
    ''' </summary>
    Public Function prep(ByVal val As String) As String
        Dim tmp As String = val
        tmp = tmp.Replace("'", "''")
        'These are for NovaStor comma delim driver
        If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.CommaDelimitedFile Then
            ' For a comma-delimited file connection, backslashes are doubled before quoting as
            ' well, so a\b becomes 'a\\b'.
            tmp = tmp.Replace("\", "\\")
        End If
        tmp = "'" + tmp + "'"
        Return tmp
    End Function
End Class
