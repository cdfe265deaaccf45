' Reads forecasting model settings and event bucket values from database tables whose names are
' Def.Id plus a suffix, and creates or updates event rows tied to history records. The model
' methods share one pattern: select the BuildModelFieldListForSQL() columns from the _MODELS table
' with a caller-supplied WHERE text, read only the first row, and fall back to the Def getters
' when no row comes back or the query throws. SetTheModel pushes the result into a ForecastLogic,
' GetModelData returns it through ByRef arguments, and GetModelDataDescriptive turns it into
' display text. CreateEventRecord copies group values from a history row into a new _EVENTS row,
' UpdateEventRecordId points event rows at a history record, and the GetEventsDataArray overloads
' read one event row into a bucket array, which becomes Nothing when every bucket is zero.
Imports BrasaZa.DatabaseClasses
Imports NorteVo.Globals

Partial Public Class ForecastGenerator

#Region " Models Table "
    ''' <summary>
    ''' Loads the model settings selected by ModelWHERE and applies them to fLogic in one call. The
    ''' locals start at ExpertSelection, Automatic, SameAsLastYear, zeros and Automatic, so a DBNull
    ''' column in a found row contributes that starting value, not the Def default. The Def defaults
    ''' are used only when no row matches or an exception occurs.
    ''' </summary>
    Public Sub SetTheModel(ByRef fLogic As ForecastLogic, ByVal ModelWHERE As String)
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Dim ErrMsg As String = ""
        Dim ModelType As ForecastLogic.ForecastModels = ForecastLogic.ForecastModels.ExpertSelection
        Dim ExsmType As ForecastLogic.ExponentialSmoothingTypes = ForecastLogic.ExponentialSmoothingTypes.Automatic
        Dim VSMType As ForecastLogic.VerySimpleModelTypes = ForecastLogic.VerySimpleModelTypes.SameAsLastYear
        Dim VSMSALYP As Decimal = 0
        Dim VSMSALYI As Decimal = 0
        Dim VSMFIXED As Decimal = 0
        Dim CFITType As ForecastLogic.CurveFitTypes = ForecastLogic.CurveFitTypes.Automatic

        ' A null target leaves nothing to configure, so the method returns before touching the
        ' database.
        If fLogic Is Nothing Then Exit Sub

        Try
            Sql = ""
            ' ModelWHERE is placed directly after the table name, so any filter needs its own
            ' WHERE keyword; an empty string selects from the whole table and the first row
            ' returned is used. When Def is Nothing this line throws, the Def calls in the catch
            ' throw too, and the innermost handler runs.
            Sql = Sql & "SELECT " & BuildModelFieldListForSQL() & " FROM " & Def.Id & "_MODELS "
            Sql = Sql & ModelWHERE
            ' A Nothing result is replaced by an empty table, so the row-count test below sends a
            ' failed query to the Def defaults instead of throwing on a null reference.
            dt = ForecastDBI.RunQuery(ForecastDbConnectionObject, Sql, 1800, ErrMsg)
            If dt Is Nothing Then
                dt = New DataTable
            End If
            If dt.Rows.Count > 0 Then
                ' Each column is cast straight to its enum or Decimal; a value that cannot convert
                ' throws and sends the method to the catch, which discards the columns already
                ' read.
                If IsDBNull(dt.Rows(0)("MODEL_TYPE")) = False Then
                    ModelType = CType(dt.Rows(0)("MODEL_TYPE"), ForecastLogic.ForecastModels)
                End If
                If IsDBNull(dt.Rows(0)("EXSM_TYPE")) = False Then
                    ExsmType = CType(dt.Rows(0)("EXSM_TYPE"), ForecastLogic.ExponentialSmoothingTypes)
                End If
                If IsDBNull(dt.Rows(0)("VSM_TYPE")) = False Then
                    VSMType = CType(dt.Rows(0)("VSM_TYPE"), ForecastLogic.VerySimpleModelTypes)
                End If
                If IsDBNull(dt.Rows(0)("VSM_SALYP_VALUE")) = False Then
                    VSMSALYP = CType(dt.Rows(0)("VSM_SALYP_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("VSM_SALYI_VALUE")) = False Then
                    VSMSALYI = CType(dt.Rows(0)("VSM_SALYI_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("VSM_FIXED_VALUE")) = False Then
                    VSMFIXED = CType(dt.Rows(0)("VSM_FIXED_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("CFIT_TYPE")) = False Then
                    CFITType = CType(dt.Rows(0)("CFIT_TYPE"), ForecastLogic.CurveFitTypes)
                End If
                ' All seven values are passed in one call after every column has been read.
                fLogic.SetTheModel(ModelType, ExsmType, VSMType, VSMSALYP, VSMSALYI, VSMFIXED, CFITType)
            Else
                'get the defaults from the definition file
                ModelType = Def.GetModelType
                ExsmType = Def.GetExponentialSmoothingType
                VSMType = Def.GetVerySimpleModelType
                VSMSALYP = Def.GetVerySimpleModelSALYP
                VSMSALYI = Def.GetVerySimpleModelSALYI
                VSMFIXED = Def.GetVerySimpleModelFIXED
                CFITType = Def.GetCurveFitType
                fLogic.SetTheModel(ModelType, ExsmType, VSMType, VSMSALYP, VSMSALYI, VSMFIXED, CFITType)
            End If

        Catch ex As Exception
            ' Retries with the Def defaults; if a getter or fLogic.SetTheModel fails again, the
            ' inner catch sets only ForecastModel to ExpertSelection.
            Try
                'in case something is wrong with the models table
                ModelType = Def.GetModelType
                ExsmType = Def.GetExponentialSmoothingType
                VSMType = Def.GetVerySimpleModelType
                VSMSALYP = Def.GetVerySimpleModelSALYP
                VSMSALYI = Def.GetVerySimpleModelSALYI
                VSMFIXED = Def.GetVerySimpleModelFIXED
                CFITType = Def.GetCurveFitType
                fLogic.SetTheModel(ModelType, ExsmType, VSMType, VSMSALYP, VSMSALYI, VSMFIXED, CFITType)
            Catch ex2 As Exception
                fLogic.ForecastModel = ForecastLogic.ForecastModels.ExpertSelection
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Runs the same lookup as SetTheModel but writes the seven settings back through ByRef
    ''' arguments. There are no local starting values: a DBNull column leaves that argument as the
    ''' caller passed it. An exception raised by a Def getter inside the catch is not handled here
    ''' and reaches the caller.
    ''' </summary>
    Public Sub GetModelData(ByVal ModelWHERE As String, _
                            ByRef ModelType As ForecastLogic.ForecastModels, ByRef ExsmType As ForecastLogic.ExponentialSmoothingTypes, _
                            ByRef VSMType As ForecastLogic.VerySimpleModelTypes, ByRef VSMSALYP As Decimal, _
                            ByRef VSMSALYI As Decimal, ByRef VSMFIXED As Decimal, ByRef CFITType As ForecastLogic.CurveFitTypes)

        'the Where can be things like "EVENT_ID = '123'", or "MODEL_ID = '123' AND RECORD_TYPE = 'G'"

        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Dim ErrMsg As String = ""

        Try
            Sql = ""
            ' Def.Id throws when Def is Nothing, before any argument is assigned; the catch tests
            ' Def first, so in that case every argument returns unchanged.
            Sql = Sql & "SELECT " & BuildModelFieldListForSQL() & " FROM " & Def.Id & "_MODELS "
            Sql = Sql & ModelWHERE
            dt = ForecastDBI.RunQuery(ForecastDbConnectionObject, Sql, 1800, ErrMsg)
            If dt Is Nothing Then
                dt = New DataTable
            End If
            If dt.Rows.Count > 0 Then
                If IsDBNull(dt.Rows(0)("MODEL_TYPE")) = False Then
                    ModelType = CType(dt.Rows(0)("MODEL_TYPE"), ForecastLogic.ForecastModels)
                End If
                If IsDBNull(dt.Rows(0)("EXSM_TYPE")) = False Then
                    ExsmType = CType(dt.Rows(0)("EXSM_TYPE"), ForecastLogic.ExponentialSmoothingTypes)
                End If
                If IsDBNull(dt.Rows(0)("VSM_TYPE")) = False Then
                    VSMType = CType(dt.Rows(0)("VSM_TYPE"), ForecastLogic.VerySimpleModelTypes)
                End If
                If IsDBNull(dt.Rows(0)("VSM_SALYP_VALUE")) = False Then
                    VSMSALYP = CType(dt.Rows(0)("VSM_SALYP_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("VSM_SALYI_VALUE")) = False Then
                    VSMSALYI = CType(dt.Rows(0)("VSM_SALYI_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("VSM_FIXED_VALUE")) = False Then
                    VSMFIXED = CType(dt.Rows(0)("VSM_FIXED_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("CFIT_TYPE")) = False Then
                    CFITType = CType(dt.Rows(0)("CFIT_TYPE"), ForecastLogic.CurveFitTypes)
                End If
            Else
                'get the defaults from the definition file
                ModelType = Def.GetModelType
                ExsmType = Def.GetExponentialSmoothingType
                VSMType = Def.GetVerySimpleModelType
                VSMSALYP = Def.GetVerySimpleModelSALYP
                VSMSALYI = Def.GetVerySimpleModelSALYI
                VSMFIXED = Def.GetVerySimpleModelFIXED
                CFITType = Def.GetCurveFitType
            End If

        Catch ex As Exception
            'in case something is wrong with the models table
            If Not Def Is Nothing Then
                ModelType = Def.GetModelType
                ExsmType = Def.GetExponentialSmoothingType
                VSMType = Def.GetVerySimpleModelType
                VSMSALYP = Def.GetVerySimpleModelSALYP
                VSMSALYI = Def.GetVerySimpleModelSALYI
                VSMFIXED = Def.GetVerySimpleModelFIXED
                CFITType = Def.GetCurveFitType
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads the same settings into locals and builds a two-line label: a heading, then the model
    ''' name and, for three of the models, its subtype in parentheses. The locals start at value 0
    ''' of each enum and at zero, so a DBNull column, or a failure while Def is Nothing, leaves
    ''' value 0 in the label.
    ''' </summary>
    Public Function GetModelDataDescriptive(ByVal ModelWHERE As String) As String
        Dim Sql As String = ""
        Dim dt As DataTable = Nothing
        Dim ErrMsg As String = ""
        Dim s As String = ""
        Dim ModelType As ForecastLogic.ForecastModels
        Dim ExsmType As ForecastLogic.ExponentialSmoothingTypes
        Dim VSMType As ForecastLogic.VerySimpleModelTypes
        Dim VSMSALYP As Decimal
        Dim VSMSALYI As Decimal
        Dim VSMFIXED As Decimal
        Dim CFITType As ForecastLogic.CurveFitTypes

        'the Where can be things like "EVENT_ID = '123'"
        Try
            Sql = ""
            Sql = Sql & "SELECT " & BuildModelFieldListForSQL() & " FROM " & Def.Id & "_MODELS "
            Sql = Sql & ModelWHERE
            dt = ForecastDBI.RunQuery(ForecastDbConnectionObject, Sql, 1800, ErrMsg)
            If dt Is Nothing Then
                dt = New DataTable
            End If
            If dt.Rows.Count > 0 Then
                If IsDBNull(dt.Rows(0)("MODEL_TYPE")) = False Then
                    ModelType = CType(dt.Rows(0)("MODEL_TYPE"), ForecastLogic.ForecastModels)
                End If
                If IsDBNull(dt.Rows(0)("EXSM_TYPE")) = False Then
                    ExsmType = CType(dt.Rows(0)("EXSM_TYPE"), ForecastLogic.ExponentialSmoothingTypes)
                End If
                If IsDBNull(dt.Rows(0)("VSM_TYPE")) = False Then
                    VSMType = CType(dt.Rows(0)("VSM_TYPE"), ForecastLogic.VerySimpleModelTypes)
                End If
                If IsDBNull(dt.Rows(0)("VSM_SALYP_VALUE")) = False Then
                    VSMSALYP = CType(dt.Rows(0)("VSM_SALYP_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("VSM_SALYI_VALUE")) = False Then
                    VSMSALYI = CType(dt.Rows(0)("VSM_SALYI_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("VSM_FIXED_VALUE")) = False Then
                    VSMFIXED = CType(dt.Rows(0)("VSM_FIXED_VALUE"), Decimal)
                End If
                If IsDBNull(dt.Rows(0)("CFIT_TYPE")) = False Then
                    CFITType = CType(dt.Rows(0)("CFIT_TYPE"), ForecastLogic.CurveFitTypes)
                End If
            Else
                'get the defaults from the definition file
                ModelType = Def.GetModelType
                ExsmType = Def.GetExponentialSmoothingType
                VSMType = Def.GetVerySimpleModelType
                VSMSALYP = Def.GetVerySimpleModelSALYP
                VSMSALYI = Def.GetVerySimpleModelSALYI
                VSMFIXED = Def.GetVerySimpleModelFIXED
                CFITType = Def.GetCurveFitType
            End If

        Catch ex As Exception
            'in case something is wrong with the models table
            If Not Def Is Nothing Then
                ModelType = Def.GetModelType
                ExsmType = Def.GetExponentialSmoothingType
                VSMType = Def.GetVerySimpleModelType
                VSMSALYP = Def.GetVerySimpleModelSALYP
                VSMSALYI = Def.GetVerySimpleModelSALYI
                VSMFIXED = Def.GetVerySimpleModelFIXED
                CFITType = Def.GetCurveFitType
            End If
        End Try

        'make some string to show
        Try
            s = ""
            s = s & "Current Model Setting: " & vbCrLf
            ' ExpertSelection is shown under its own wording; every other model prints its enum
            ' name. Example: ExponentialSmoothing with subtype Automatic gives the heading, then "
            ' ExponentialSmoothing  (AUTOMATIC)".
            If ModelType = ForecastLogic.ForecastModels.ExpertSelection Then
                s = s & " Intelligent Selection"
            Else
                s = s & " " & ModelType.ToString
            End If
            ' Only these three models get a parenthesised subtype, and only the smoothing subtype
            ' is upper-cased; ExpertSelection and any other model get no suffix.
            Select Case ModelType
                Case ForecastLogic.ForecastModels.ExponentialSmoothing
                    s = s & "  (" & ExsmType.ToString.ToUpper & ")"
                Case ForecastLogic.ForecastModels.VerySimpleModel
                    s = s & "  (" & VSMType.ToString & ")"
                Case ForecastLogic.ForecastModels.CurveFitting
                    s = s & "  (" & CFITType.ToString & ")"
            End Select
        Catch ex As Exception
        End Try


        ' If building the text fails, whatever had been appended so far is returned.
        Return s
    End Function

    ''' <summary>
    ''' Copies the Def defaults into the ByRef arguments without querying the database. Any
    ''' exception, including Def being Nothing, is swallowed, so arguments assigned before the
    ''' failure keep their new values and the rest keep what the caller passed.
    ''' </summary>
    Public Sub GetModelDataFromDefinition(ByRef ModelType As ForecastLogic.ForecastModels, _
                            ByRef ExsmType As ForecastLogic.ExponentialSmoothingTypes, _
                            ByRef VSMType As ForecastLogic.VerySimpleModelTypes, ByRef VSMSALYP As Decimal, _
                            ByRef VSMSALYI As Decimal, ByRef VSMFIXED As Decimal, ByRef CFITType As ForecastLogic.CurveFitTypes)
        Try
            'get the defaults from the definition file
            ModelType = Def.GetModelType
            ExsmType = Def.GetExponentialSmoothingType
            VSMType = Def.GetVerySimpleModelType
            VSMSALYP = Def.GetVerySimpleModelSALYP
            VSMSALYI = Def.GetVerySimpleModelSALYI
            VSMFIXED = Def.GetVerySimpleModelFIXED
            CFITType = Def.GetCurveFitType

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region " Events Methods "

    ''' <summary>
    ''' Sets RECORD_ID to HistoryRecId on the _EVENTS rows selected by EventWHERE. Nothing is raised
    ''' to the caller: returned error text and exceptions are both appended to the caller's Log
    ''' under the label SyncronizeEventsWithHistory(), with mNL as the line break.
    ''' </summary>
    Public Sub UpdateEventRecordId(ByVal EventWHERE As String, ByVal HistoryRecId As Integer, ByRef Log As String)
        Dim Sql As String = ""
        Dim ErrMsg As String = ""
        Dim recsReturned As Integer = 0
        Dim NL As String = mNL

        Try

            Sql = "UPDATE " & Def.Id & "_EVENTS "
            ' HistoryRecId is an Integer, so its text goes into the SQL unquoted; EventWHERE needs
            ' its own WHERE keyword, and an empty EventWHERE updates every row of the table.
            Sql = Sql & "SET RECORD_ID = " & HistoryRecId.ToString & " "
            Sql = Sql & EventWHERE
            recsReturned = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, Sql, 10, ErrMsg)
            ' ErrMsg is normalised from Nothing to an empty string so the Trim call below cannot
            ' throw a null reference.
            If ErrMsg Is Nothing Then
                ErrMsg = ""
            End If
            If ErrMsg.Trim <> "" Then
                Log = Log & NL & "Exception in SyncronizeEventsWithHistory(): " & NL & "     " & ErrMsg
            End If

        Catch ex As Exception
            Log = Log & NL & "Exception in SyncronizeEventsWithHistory(): " & NL & "     " & ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one _EVENTS row built from the _HISTORY row whose RECORD_ID is BasedOnHistoryId:
    ''' group values in Def.GroupFields order, a 0 for each event data field, then the history id.
    ''' The INSERT names no columns, so the table's column order must match that sequence. Errors
    ''' are shown in a message box, not raised; a missing history row inserts nothing and shows no
    ''' message.
    ''' </summary>
    Public Sub CreateEventRecord(ByVal BasedOnHistoryId As Integer)
        Dim Sql As String = ""
        Dim ErrMsg As String = ""
        Dim errMsg2 As String = ""
        Dim dr As DataRow = Nothing
        Dim FieldName As String = ""
        Dim FieldValue As String = ""
        Dim EventFieldList As ArrayList
        Dim isFirst As Boolean = True
        Dim ValueList As String = ""
        Dim FS As FileStructure = New FileStructure
        Dim NL As String = mNL
        Dim dt As DataTable

        'first, use the historyId to get the same grouping's for the history record
        Try

            Sql = "SELECT * FROM " & Def.Id & "_HISTORY "
            Sql = Sql & "WHERE RECORD_ID = " & BasedOnHistoryId.ToString
            ' This query uses the RunQuery overload without a connection argument, while the
            ' insert below passes ForecastDbConnectionObject. Its error text is kept in errMsg2 so
            ' it can be reported together with any insert error.
            dt = ForecastDBI.RunQuery(Sql, 1800, ErrMsg)
            errMsg2 = ErrMsg
            If errMsg2 Is Nothing Then
                errMsg2 = ""
            End If
            If Not dt Is Nothing Then
                dt.TableName = "HISTORY"
                If dt.Rows.Count > 0 Then
                    dr = dt.Rows(0)
                    Sql = ""
                    Sql = "INSERT INTO " & Def.Id & "_EVENTS VALUES("
                    isFirst = True
                    ValueList = ""
                    ' ValueList holds the separator: empty before the first value and ", " before
                    ' each later one, so three group fields produce "a, b, c".
                    For Each FieldName In Def.GroupFields
                        If isFirst Then
                            isFirst = False
                            ValueList = ""
                        Else
                            ValueList = ", "
                        End If
                        FieldValue = ""
                        If IsDBNull(dr(FieldName)) = False Then
                            FieldValue = dr(FieldName).ToString
                            ' Non-null values are formatted by FS.PrepForSQL from their text, the
                            ' .NET type name of the value and the connection type; nulls are
                            ' written as the literal NULL.
                            FieldValue = FS.PrepForSQL(FieldValue, dr(FieldName).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        Else
                            FieldValue = "NULL"
                        End If
                        Sql = Sql & ValueList & FieldValue
                    Next
                    ' After a loop whose only value took the empty-separator slot, a comma is
                    ' forced so the next value is not glued on. Example: one group field G and no
                    ' event fields give VALUES(G,id).
                    If Def.GroupFields.Count = 1 Then
                        ValueList = ","
                    End If
                    ' With no group fields ValueList is still empty and isFirst is still True, so
                    ' the first event field is written without a leading comma.
                    If ValueList.Trim = "" Then isFirst = True
                    EventFieldList = GetEventsDataFields()
                    For Each FieldName In EventFieldList
                        If isFirst Then
                            isFirst = False
                            ValueList = ""
                        Else
                            ValueList = ", "
                        End If
                        ' Every event data field starts at 0 in the new row; the names in
                        ' EventFieldList only decide how many zeros are written.
                        Sql = Sql & ValueList & "0"
                    Next
                    If EventFieldList.Count = 1 Then
                        ValueList = ","
                    End If
                    ' The history id fills the last column. Example: group fields A and B with
                    ' event fields E1 and E2 give VALUES(a, b, 0, 0, 123) for history id 123.
                    Sql = Sql & ValueList & BasedOnHistoryId.ToString
                    Sql = Sql & ")"

                    ' The affected-row count is ignored; only error text is checked, then reported
                    ' together with any select error.
                    ForecastDBI.RunNonQuery(ForecastDbConnectionObject, Sql, 10, ErrMsg)
                    If ErrMsg Is Nothing Then
                        ErrMsg = ""
                    End If
                    If ErrMsg.Trim <> "" Then
                        errMsg2 = errMsg2 & NL & NL & ErrMsg
                    End If
                    If errMsg2.Trim <> "" Then
                        bsMessageBox("[CreateEventRecord:]" & NL & errMsg2, , , "Errors")
                    End If
                End If
            End If

        Catch ex As Exception
            ' The message also carries any select error text gathered before the exception.
            bsMessageBox("[CreateEventRecord:]" & NL & ex.Message & NL & NL & errMsg2, , , "Errors")
        End Try
    End Sub

    ''' <summary>
    ''' Fills EventBuckets from the first _EVENTS row matching WHEREClause, one element per field
    ''' from GetEventsDataFields, in that order. The caller supplies an array; an index beyond its
    ''' end, or a value that fails to convert, is skipped by the per-field catch and keeps its
    ''' previous value. When no row matches, the array keeps what it held; the Finally then sets it
    ''' to Nothing if all elements are zero, so callers must test for Nothing.
    ''' </summary>
    Public Sub GetEventsDataArray(ByVal WHEREClause As String, ByRef EventBuckets() As Double)
        'WHERE clause can be like: and MODEL_ID = '1' AND EVENT_ID = '2'

        Dim Sql As String = ""
        Dim dr As DataRow = Nothing
        Dim ErrMsg As String = ""
        Dim dt As DataTable = Nothing
        Dim EventFields As ArrayList
        Dim FieldName As String = ""
        Dim isFirst As Boolean = True
        Dim ValueList As String = ""
        Dim x As Integer = 0

        ' This check runs before the Try, so its exception bypasses the Finally and leaves
        ' EventBuckets as passed.
        If IsForecastDatabaseOpen() = False Then
            Log &= vbCrLf & "Forecast database is not open in GetEventsDataArray()" & vbCrLf
            Throw New Exception("Forecast database is not open")
        End If

        Try
            EventFields = GetEventsDataFields()
            Sql = "SELECT "
            isFirst = True
            For Each FieldName In EventFields
                If isFirst Then
                    isFirst = False
                    ValueList = ""
                Else
                    ValueList = ", "
                End If
                Sql = Sql & ValueList & FieldName
            Next
            Sql = Sql & " FROM " & Def.Id & "_EVENTS "
            Sql = Sql & WHEREClause
            ' Uses the RunQuery overload without a connection argument; a Nothing table or
            ' non-empty ErrMsg leaves the buckets as passed in.
            dt = ForecastDBI.RunQuery(Sql, 1800, ErrMsg)
            If Not dt Is Nothing Then
                If ErrMsg Is Nothing Then
                    ErrMsg = ""
                End If
                If ErrMsg.Trim = "" Then
                    If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                        'gather up the data
                        For x = 0 To EventFields.Count - 1
                            Try
                                If x <= dt.Columns.Count - 1 Then
                                    If IsDBNull(dr(x)) = False Then
                                        EventBuckets(x) = CType(dr(x), Double)
                                    Else
                                        EventBuckets(x) = 0
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    Else
                        'no event data for this combination of fields
                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception is logged and rethrown, and the Finally below still runs before it
            ' leaves the method.
            Log = Log & vbCrLf & "Exception in GetEventsDataArray(): " & vbCrLf & "     " & ex.Message
            dt = Nothing
            Throw ex
        Finally
            ' Runs on success and on the rethrow path. Example: buckets {0, 0, 0} become Nothing,
            ' while {0, 2.5, 0} are kept unchanged.
            Dim nonZeroFound As Boolean = False
            If Not EventBuckets Is Nothing Then
                For x = 0 To EventBuckets.GetUpperBound(0)
                    If EventBuckets(x) <> 0 Then
                        nonZeroFound = True
                        Exit For
                    End If
                Next
                If nonZeroFound = False Then
                    EventBuckets = Nothing
                End If
            End If
        End Try

        ' The separator line is appended only on normal completion; a rethrown exception skips it.
        Log = Log & vbCrLf & "----------------------------------------------------------" & vbCrLf

    End Sub

    ''' <summary>
    ''' Works like the other overload, but the caller provides the SELECT column text and the field
    ''' list, so GetEventsDataFields is not called here. Both must list the same fields in the same
    ''' order, because values are copied by column position while the loop runs
    ''' EventFieldsArray.Count times. A Nothing EventFieldsArray copies nothing, and the all-zero
    ''' test still applies.
    ''' </summary>
    Public Sub GetEventsDataArray(ByVal WHEREClause As String, ByVal EventDataFieldsSQL As String, ByVal EventFieldsArray As ArrayList, ByRef EventBuckets() As Double)
        'WHERE clause can be like: and MODEL_ID = '1' AND EVENT_ID = '2'

        Dim Sql As String = ""
        Dim dr As DataRow = Nothing
        Dim ErrMsg As String = ""
        Dim dt As DataTable = Nothing
        Dim FieldName As String = ""
        Dim ValueList As String = ""
        Dim x As Integer = 0

        If IsForecastDatabaseOpen() = False Then
            Log &= vbCrLf & "Forecast database is not open in GetEventsDataArray()" & vbCrLf
            Throw New Exception("Forecast database is not open")
        End If

        Try
            ' EventDataFieldsSQL is inserted as is, so it must already be a comma-separated column
            ' list.
            Sql = "SELECT " & EventDataFieldsSQL
            Sql = Sql & " FROM " & Def.Id & "_EVENTS "
            Sql = Sql & WHEREClause
            dt = ForecastDBI.RunQuery(Sql, 1800, ErrMsg)
            If Not dt Is Nothing Then
                If ErrMsg Is Nothing Then
                    ErrMsg = ""
                End If
                If ErrMsg.Trim = "" Then
                    If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                        'gather up the data
                        If Not EventFieldsArray Is Nothing Then
                            For x = 0 To EventFieldsArray.Count - 1
                                Try
                                    If x <= dt.Columns.Count - 1 Then
                                        If IsDBNull(dr(x)) = False Then
                                            EventBuckets(x) = CType(dr(x), Double)
                                        Else
                                            EventBuckets(x) = 0
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                            Next
                        End If
                    Else
                        'no event data for this combination of fields
                    End If
                End If
            End If

        Catch ex As Exception
            Log = Log & vbCrLf & "Exception in GetEventsDataArray(): " & vbCrLf & "     " & ex.Message
            dt = Nothing
            Throw ex
        Finally
            Dim nonZeroFound As Boolean = False
            If Not EventBuckets Is Nothing Then
                For x = 0 To EventBuckets.GetUpperBound(0)
                    If EventBuckets(x) <> 0 Then
                        nonZeroFound = True
                        Exit For
                    End If
                Next
                If nonZeroFound = False Then
                    EventBuckets = Nothing
                End If
            End If
        End Try

        ' As in the other overload, only normal completion reaches this separator line.
        Log = Log & vbCrLf & "----------------------------------------------------------" & vbCrLf
    End Sub

#End Region

End Class
