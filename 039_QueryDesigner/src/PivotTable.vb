''' <summary>
''' Turns a long DataTable into a wide one: source rows sharing the same key column values collapse
''' into one output row. Each distinct value of the variable column, combined with each measure
''' column, becomes a new output column holding that measure. Settings come in through the
''' constructor or properties. Pivot validates them, builds lookup hashtables for key and measure
''' names, walks a sorted view of the source, and fills a new table whose rows are located through a
''' temporary string primary key. After the walk it can zero null numeric cells, then drops the
''' temporary key and, when a date format is set, rebuilds the table with DateTime columns as
''' formatted strings; progress goes out through the CurrentStatus event unless RaiseEvents is
''' False.
''' </summary>
Public Class PivotTable
    Dim m_SourceTable As DataTable
    Dim m_DestinationTable As DataTable
    Dim m_KeyColumns As ArrayList
    Dim m_VariableColumn As String
    Dim m_MeasureColumns As ArrayList
    ''' <summary>
    ''' Rebuilt by BuildHashTables on each Pivot call. Membership is tested by looking the name up,
    ''' since a Hashtable returns Nothing for a missing key.
    ''' </summary>
    Dim htKeyColumns As Hashtable
    Dim htMeasureColumns As Hashtable
    ''' <summary>
    ''' Placed between the variable value and the measure name when building output column names,
    ''' e.g. "Jan" &amp; " " &amp; "Sales".
    ''' </summary>
    Dim m_ColumnNameSeparator As String = " "
    Dim m_CamelCaseColumns As Boolean = True
    Dim m_RaiseEvents As Boolean = True
    Dim m_DefaultNullValues As Boolean = True
    ''' <summary>
    ''' Empty means no date formatting; Pivot turns Nothing into an empty string before use.
    ''' </summary>
    Dim m_DateFormat As String

    Public Event CurrentStatus(ByVal msg As String, ByVal pct As Integer)

#Region "Constructors"
    Public Sub New()
        m_SourceTable = Nothing
        m_DestinationTable = Nothing
        m_KeyColumns = New ArrayList()
        m_VariableColumn = ""
        m_MeasureColumns = New ArrayList()
        m_DateFormat = ""
    End Sub

    ''' <summary>
    ''' The ArrayLists are stored by reference, so the caller's later changes to them show up in the
    ''' next Pivot.
    ''' </summary>
    Public Sub New(ByVal SourceDataTable As DataTable, ByVal KeyColumns As ArrayList, ByVal VariableColumn As String, ByVal MeasureColumns As ArrayList)
        m_SourceTable = SourceDataTable
        m_DestinationTable = Nothing
        m_KeyColumns = KeyColumns
        m_VariableColumn = VariableColumn
        m_MeasureColumns = MeasureColumns
        m_DateFormat = ""
    End Sub
#End Region

#Region "Properties"
    Public Property SourceData() As DataTable
        Get
            Return m_SourceTable
        End Get
        Set(ByVal Value As DataTable)
            m_SourceTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the result of the last Pivot. Pivot disposes whatever table is here before building a
    ''' new one.
    ''' </summary>
    Public Property PivotedData() As DataTable
        Get
            Return m_DestinationTable
        End Get
        Set(ByVal value As DataTable)
            m_DestinationTable = value
        End Set
    End Property

    Public Property KeyColumns() As ArrayList
        Get
            Return m_KeyColumns
        End Get
        Set(ByVal Value As ArrayList)
            m_KeyColumns = Value
        End Set
    End Property

    Public Property VariableColumnName() As String
        Get
            Return m_VariableColumn
        End Get
        Set(ByVal Value As String)
            m_VariableColumn = Value
        End Set
    End Property

    Public Property MeasureColumns() As ArrayList
        Get
            Return m_MeasureColumns
        End Get
        Set(ByVal Value As ArrayList)
            m_MeasureColumns = Value
        End Set
    End Property

    Public Property ColumnNameSeparator() As String
        Get
            Return m_ColumnNameSeparator
        End Get
        Set(ByVal Value As String)
            m_ColumnNameSeparator = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, FormatColumnName title-cases every output column name, e.g. "JAN SALES" becomes
    ''' "Jan Sales".
    ''' </summary>
    Public Property CamelCaseColumns() As Boolean
        Get
            Return m_CamelCaseColumns
        End Get
        Set(ByVal Value As Boolean)
            m_CamelCaseColumns = Value
        End Set
    End Property

    Public Property DefaultNULLs() As Boolean
        Get
            Return m_DefaultNullValues
        End Get
        Set(ByVal Value As Boolean)
            m_DefaultNullValues = Value
        End Set
    End Property

    Public Property RaiseEvents() As Boolean
        Get
            Return m_RaiseEvents
        End Get
        Set(ByVal Value As Boolean)
            m_RaiseEvents = Value
        End Set
    End Property

    Public Property DateFormat() As String
        Get
            Return m_DateFormat
        End Get
        Set(ByVal Value As String)
            m_DateFormat = Value
        End Set
    End Property
#End Region

    Public Function Pivot() As DataTable
        Dim errs As String = ""
        Dim MeasureColVal As String = ""
        Dim MeasureCol As String = ""
        Dim NewColumnName As String = ""
        Dim KeyVal As String = ""
        Dim KeyHash As String = ""
        Dim PreviousKeyHash As String = ""
        Dim drOld As DataRow = Nothing
        Dim dc As DataColumn
        Dim drNew As DataRow = Nothing
        Dim dvSource As DataView = Nothing
        Dim drvCurrent As DataRowView = Nothing
        Dim i As Integer = 0
        Dim CurrentRowIndex As Integer = 0
        Dim CurrentPercentageComplete As Integer = 0
        Dim dr As DataRow
        Dim sTableName As String = ""

        ' A Nothing format would make the .Trim calls below fail.
        If m_DateFormat Is Nothing Then
            m_DateFormat = ""
        End If

        ' A reference the caller kept from an earlier call now points to a disposed table.
        If Not m_DestinationTable Is Nothing Then
            m_DestinationTable.Dispose()
            m_DestinationTable = Nothing
        End If

        ' Validate checks only that settings are present, not that the named columns exist in the
        ' source.
        If Validate(errs) = False Then
            Throw New System.Exception(errs)
        End If

        ' Must run before the column loop below, because IsMeasure depends on these hashtables.
        BuildHashTables()

        i = m_SourceTable.Rows.Count
        CurrentRowIndex = 0
        CurrentPercentageComplete = 0

        If Me.m_RaiseEvents Then
            RaiseEvent CurrentStatus("Sorting...", CurrentPercentageComplete)
        End If

        ' This sort is set on the source table's own DefaultView and stays there after Pivot
        ' returns. Rows sort by variable first, so rows for one key are not contiguous. The loop
        ' therefore uses Rows.Find to return to an existing output row rather than relying on
        ' adjacency.
        dvSource = m_SourceTable.DefaultView
        dvSource.Sort = GetSortFields()

        sTableName = m_SourceTable.TableName
        If sTableName Is Nothing Then sTableName = "PIVOTTABLE"
        If sTableName.Trim = "" Then sTableName = "PIVOTTABLE"
        Me.m_DestinationTable = New DataTable(sTableName)

        'Create a primary key for temporary purposes
        Dim pk(0) As DataColumn
        ' The column holds each output row's BuildKey string so Rows.Find can locate a row by key.
        ' It is removed before the table is returned.
        pk(0) = Me.m_DestinationTable.Columns.Add("tmpPKRSI1001001", GetType(String))
        Me.m_DestinationTable.PrimaryKey = pk

        'Add the key and non variable/measure columns to the new table
        For Each dc In m_SourceTable.Columns
            ' Key columns, and any other columns that are neither variable nor measure, are
            ' carried over with their source types.
            If IsVariable(dc.ColumnName) = False And IsMeasure(dc.ColumnName) = False Then
                m_DestinationTable.Columns.Add(FormatColumnName(dc.ColumnName), dc.DataType)
            End If
        Next

        'Build the destination table
        For Each drvCurrent In dvSource
            If Me.m_RaiseEvents Then
                CurrentRowIndex = CurrentRowIndex + 1
                ' Example: the 3rd of 8 rows gives 37.5, which CInt rounds to 38. With zero rows
                ' the loop never runs, so i is never a zero divisor.
                CurrentPercentageComplete = CInt(Math.Abs((CurrentRowIndex / i) * 100))
                RaiseEvent CurrentStatus("Pivoting...", CurrentPercentageComplete)
            End If
            dr = drvCurrent.Row

            'Determine what the new column name is that contains the measure
            'values.
            MeasureColVal = dr(m_VariableColumn).ToString()
            ' When the variable column is DateTime and a format is set, the new column name comes
            ' from the formatted date rather than the default ToString text.
            If Not Me.m_DateFormat.Trim = "" Then
                If Not Me.SourceData Is Nothing Then
                    If Not Me.SourceData.Columns(Me.m_VariableColumn) Is Nothing Then
                        If Me.SourceData.Columns(Me.m_VariableColumn).DataType Is GetType(DateTime) Then
                            MeasureColVal = Format(dr(Me.m_VariableColumn), Me.m_DateFormat)
                        End If
                    End If
                End If
            End If

            ' This first pass only makes sure the measure columns exist. Values are written in the
            ' second pass below, once the target row is chosen.
            If Me.m_MeasureColumns Is Nothing = False Then
                For Each MeasureCol In Me.m_MeasureColumns
                    'Build the column name that the measure value will be placed in
                    'based on the variable value and the measure variable.
                    NewColumnName = MeasureColVal.Trim + m_ColumnNameSeparator + MeasureCol.Trim
                    ' With one measure the column is named by the variable value alone, e.g.
                    ' "Jan" instead of "Jan Sales", unless that value is empty.
                    If Me.m_MeasureColumns.Count = 1 AndAlso MeasureColVal <> "" Then
                        NewColumnName = MeasureColVal
                    End If

                    'See if the column already exists in the table
                    'if not, we need to add it to the destination table
                    NewColumnName = FormatColumnName(NewColumnName)
                    ' Each distinct variable value adds its columns once, each typed like its
                    ' source measure column.
                    If Me.m_DestinationTable.Columns.Contains(NewColumnName) = False Then
                        m_DestinationTable.Columns.Add(NewColumnName, GetColumnType(MeasureCol))
                    End If
                Next
            End If

            'Now build the new key value from the old row
            KeyHash = BuildKey(dr)


            'See if a new row must be created
            If PreviousKeyHash <> KeyHash Then
                'If there is a row to insert then insert it
                If PreviousKeyHash <> "" Then
                    'Insert the row
                    'Avoid primary key exceptions...
                    KeyVal = BuildKey(drNew)
                    ' A key change means the previous row is finished. If drNew was returned by
                    ' Find it is already in the table and is skipped; only a freshly created row
                    ' is added.
                    If Me.m_DestinationTable.Rows.Find(KeyVal) Is Nothing Then
                        Me.m_DestinationTable.Rows.Add(drNew)
                    End If
                End If

                PreviousKeyHash = KeyHash

                'Attempt to set the drNew row to a row that already exists in the table
                drNew = Me.m_DestinationTable.Rows.Find(PreviousKeyHash)

                'If there is no existing row for this key fields combination then create a new row
                'and add all of the key fields to the row
                If drNew Is Nothing Then
                    ' This key has not been seen before, so a detached row is created and stamped
                    ' with its key. It is added when the key next changes or after the loop.
                    drNew = Me.m_DestinationTable.NewRow()
                    drNew("tmpPKRSI1001001") = PreviousKeyHash
                End If

                ' Non-measure columns are copied from the current source row every time this key
                ' is entered. For columns outside the key, the last such row's values are the ones
                ' kept.
                For Each dc In m_SourceTable.Columns
                    If IsVariable(dc.ColumnName) = False And IsMeasure(dc.ColumnName) = False Then
                        drNew(FormatColumnName(dc.ColumnName)) = dr(dc.ColumnName)
                    End If
                Next
            End If

            'Fill the measure columns that are part of this row
            If Me.m_MeasureColumns Is Nothing = False Then
                For Each MeasureCol In Me.m_MeasureColumns
                    'Build the column name that the measure value will be placed in
                    'based on the variable value and the measure variable.
                    NewColumnName = MeasureColVal.Trim + m_ColumnNameSeparator + MeasureCol.Trim
                    ' Must produce the same name as the first pass so the column created there is
                    ' found.
                    If Me.m_MeasureColumns.Count = 1 AndAlso MeasureColVal <> "" Then
                        NewColumnName = MeasureColVal
                    End If

                    NewColumnName = FormatColumnName(NewColumnName)

                    ' If two source rows share both key and variable value, the later one
                    ' overwrites the earlier value.
                    drNew(NewColumnName) = dr(MeasureCol)
                Next
            End If
        Next


        'Insert any row that is left over because the loop above looks ahead
        'to see if the row changes
        If PreviousKeyHash.Length > 0 Then
            ' The final key's row is added unless Find shows it is already in the table.
            drOld = Me.m_DestinationTable.Rows.Find(PreviousKeyHash)

            If drOld Is Nothing Then
                Me.m_DestinationTable.Rows.Add(drNew)
            End If
        End If


        If Me.m_DefaultNullValues Then
            If Me.m_RaiseEvents Then
                RaiseEvent CurrentStatus("Fixing NULL values...", 90)
            End If

            ' Runs while the temporary key is still present. FixNullValues only touches numeric
            ' columns, so the string key column is unaffected.
            FixNullValues()
        End If

        'Remove the temporary tmpPKRSI1001001 primary key
        Me.m_DestinationTable.PrimaryKey = Nothing
        Me.m_DestinationTable.Columns.Remove("tmpPKRSI1001001")

        If Me.m_DateFormat.Trim <> "" Then
            ' This replaces m_DestinationTable with a new table and disposes the old one.
            Me.m_DestinationTable = ConvertDatesToFormattedDates(m_DestinationTable, Me.m_DateFormat)
        End If

        If Me.m_RaiseEvents Then
            RaiseEvent CurrentStatus("Complete...", 100)
        End If

        Pivot = Me.m_DestinationTable
    End Function

    ''' <summary>
    ''' Returns False with the first problem found in errs, and Pivot throws that text as the
    ''' exception message. Checks run in order: source, key columns, measure columns, variable
    ''' column. A whitespace-only variable name counts as missing.
    ''' </summary>
    Private Function Validate(ByRef errs As String) As Boolean
        errs = ""
        If m_SourceTable Is Nothing Then
            errs = "Source Data is NULL"
            Return False
        End If
        If m_KeyColumns Is Nothing Then
            errs = "Key columns have not been specified"
            Return False
        End If
        If m_KeyColumns.Count = 0 Then
            errs = "Key columns have not been specified"
            Return False
        End If
        If m_MeasureColumns Is Nothing Then
            errs = "Measure columns have not been specified"
            Return False
        End If
        If m_MeasureColumns.Count = 0 Then
            errs = "Measure columns have not been specified"
            Return False
        End If
        If m_VariableColumn Is Nothing Then
            errs = "Variable column has not been specified"
            Return False
        End If
        If m_VariableColumn.Trim = "" Then
            errs = "Variable column has not been specified"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Concatenates key column values, each prefixed by its length and a colon, and DBNull adds
    ''' "NULL". Example: "North" and 2020 give "5:North4:2020". An exception while reading a column ends the loop,
    ''' and the key built so far is returned.
    ''' </summary>
    Private Function BuildKey(ByVal dr As DataRow) As String
        Dim key As String = ""
        Dim col As String = ""
        Dim errs As String = ""

        Try
            For Each col In m_KeyColumns
                If IsDBNull(dr(col)) = False Then
                    ' The length prefix keeps different splits apart: "ab" then "c" gives
                    ' "2:ab1:c", while "a" then "bc" gives "1:a2:bc".
                    key += dr(col).ToString.Length & ":" & dr(col).ToString
                Else
                    key += "NULL"
                End If
            Next
        Catch ex As Exception
            errs = ex.Message
        End Try

        Return key
    End Function

    Private Sub BuildHashTables()
        Dim col As String = ""
        htKeyColumns = New Hashtable
        htMeasureColumns = New Hashtable

        If Not m_KeyColumns Is Nothing Then
            For Each col In m_KeyColumns
                ' Duplicate names in the lists are skipped, since Hashtable.Add would throw on a
                ' repeated key.
                If htKeyColumns(col) Is Nothing Then
                    htKeyColumns.Add(col, 0)
                End If
            Next
        End If

        If Not m_MeasureColumns Is Nothing Then
            For Each col In m_MeasureColumns
                If htMeasureColumns(col) Is Nothing Then
                    htMeasureColumns.Add(col, 0)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Example: keys "Region" and "Year" with variable "Month" give "[Month],  [Region], [Year]". The
    ''' variable column always sorts first.
    ''' </summary>
    Private Function GetSortFields() As String
        Dim FirstColumn As Boolean = True
        Dim col As String = ""
        Dim sep As String = ""
        Dim KeyFields As String = ""

        If Not m_KeyColumns Is Nothing Then
            For Each col In m_KeyColumns
                If FirstColumn Then
                    FirstColumn = False
                    sep = " "
                Else
                    sep = ", "
                End If
                ' Brackets let column names containing spaces work in DataView.Sort.
                KeyFields += sep + "[" + col + "]"
            Next
        End If

        If KeyFields.Trim <> "" Then
            KeyFields = "[" + m_VariableColumn + "], " + KeyFields
        Else
            KeyFields = "[" + m_VariableColumn + "]"
        End If

        GetSortFields = KeyFields
    End Function

    Private Function IsMeasure(ByVal fld As String) As Boolean
        IsMeasure = False
        If Not htMeasureColumns Is Nothing Then
            If Not fld Is Nothing Then
                If Not htMeasureColumns(fld) Is Nothing Then IsMeasure = True
            End If
        End If
    End Function

    Private Function IsKey(ByVal fld As String) As Boolean
        IsKey = False
        If Not htKeyColumns Is Nothing Then
            If Not fld Is Nothing Then
                If Not htKeyColumns(fld) Is Nothing Then IsKey = True
            End If
        End If
    End Function

    Private Function IsVariable(ByVal fld As String) As Boolean
        IsVariable = False
        ' Plain string equality, so unlike the key and measure checks it does not need
        ' BuildHashTables to have run.
        If fld = Me.m_VariableColumn Then
            IsVariable = True
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no source table or no such column, because the function result
    ''' is never assigned on those paths.
    ''' </summary>
    Private Function GetColumnType(ByVal fld As String) As Type
        Dim dc As DataColumn = Nothing

        If Not Me.m_SourceTable Is Nothing Then
            dc = Me.m_SourceTable.Columns(fld)
            If Not dc Is Nothing Then
                GetColumnType = dc.DataType
            End If
        End If
    End Function

    Private Function FormatColumnName(ByVal str As String) As String
        Dim s As String = str
        If Not s Is Nothing Then
            If Me.m_CamelCaseColumns = True Then
                ' Lower-casing first makes all-caps words title-case too; ToTitleCase alone leaves
                ' an all-caps word such as "JAN" unchanged.
                s = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(s.ToLower)
            End If
        End If
        Return s
    End Function

    Private Sub FixNullValues()

        Dim ArrNumCols As New ArrayList
        Dim ParamCol As DataColumn = Nothing
        Dim ParamRow As DataRow = Nothing
        Dim ColumnNameToCheck As String = Nothing

        Try
            If m_DestinationTable Is Nothing = False Then
                If m_DestinationTable.Rows.Count > 0 Then
                    'Build list of column names of numeric type to validate
                    For Each ParamCol In m_DestinationTable.Columns
                        ' Type.ToString gives the full name, such as "System.Int32", which is
                        ' upper-cased here. Other numeric types, such as Single or Byte, are not
                        ' listed and keep their nulls.
                        Select Case ParamCol.DataType.ToString.ToUpper
                            Case "INT16", "INT32", "INT64", "DECIMAL", "DOUBLE", "SYSTEM.INT16", "SYSTEM.INT32", "SYSTEM.INT64", "SYSTEM.DECIMAL", "SYSTEM.DOUBLE"
                                ArrNumCols.Add(ParamCol.ColumnName)
                        End Select
                    Next
                    'Loop through columns and set DBNull values to 0 for numeric columns
                    For Each ParamRow In m_DestinationTable.Rows
                        For Each ColumnNameToCheck In ArrNumCols
                            If IsDBNull(ParamRow(ColumnNameToCheck)) Then
                                ' Only numeric cells holding DBNull are set to 0. Any exception
                                ' ends the pass silently, leaving the remaining nulls in place.
                                ParamRow(ColumnNameToCheck) = 0
                            End If
                        Next
                    Next
                End If
            End If
        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds a copy of dt in which every DateTime column becomes a String column of the same name
    ''' holding Format(value, DateFormat). Other columns and DBNull values are copied unchanged.
    ''' Whether this succeeds or throws, the Finally block disposes the table passed in, so only the
    ''' returned table stays usable.
    ''' </summary>
    Function ConvertDatesToFormattedDates(ByVal dt As DataTable, ByVal DateFormat As String) As DataTable
        Dim dcOrig As DataColumn = Nothing
        Dim drOrig As DataRow = Nothing
        Dim errs As String = ""
        Dim arrDateCols As New ArrayList
        Dim testCol As String = ""
        Dim dcNew As DataColumn = Nothing

        Dim drNew As DataRow = Nothing
        Dim dtNew As New DataTable
        Dim tmpVal As String = ""
        Dim tmpCol As String = ""

        Try
            If dt Is Nothing = False Then
                'Build the new column list; date columns become string columns
                For Each dcOrig In dt.Columns
                    If dcOrig.DataType Is GetType(System.DateTime) Then
                        dcNew = New DataColumn(dcOrig.ColumnName, GetType(String))
                    Else
                        dcNew = New DataColumn(dcOrig.ColumnName, dcOrig.DataType)
                    End If

                    dtNew.Columns.Add(dcNew)
                Next
                'Copy the rows, formatting the date values
                For Each drOrig In dt.Rows
                    drNew = dtNew.NewRow()
                    For Each dcOrig In dt.Columns
                        If dcOrig.DataType Is GetType(System.DateTime) Then
                            If IsDBNull(drOrig(dcOrig.ColumnName)) = False Then
                                drNew(dcOrig.ColumnName) = Format(drOrig(dcOrig.ColumnName), DateFormat)
                            Else
                                drNew(dcOrig.ColumnName) = System.DBNull.Value
                            End If
                        Else
                            If IsDBNull(drOrig(dcOrig.ColumnName)) = False Then
                                drNew(dcOrig.ColumnName) = drOrig(dcOrig.ColumnName)
                            Else
                                drNew(dcOrig.ColumnName) = System.DBNull.Value
                            End If
                        End If
                    Next

                    dtNew.Rows.Add(drNew)
                Next
            End If
        Catch ex As Exception
            dtNew = dt.Copy()
            Throw ex
        Finally
            If Not dt Is Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try
        Return dtNew
    End Function

End Class
