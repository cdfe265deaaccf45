Imports System.IO
Imports NorteVo


Public Class DatabaseTypesMatrix
    'Constructor

    Public Sub New(ByVal FileName As String)
        ' The file is only opened by ReadFile and WriteFile. Construction does no I/O.
        m_FileName = FileName
    End Sub

    'Property Declarations
    Private m_FileName As String
    Private m_Table As DataTable

    'Property Definitions
    Public Property MatrixTable() As DataTable
        Get
            ' Returns the same table instance, so callers' changes affect later lookups and
            ' WriteFile.
            MatrixTable = m_Table
        End Get
        Set(ByVal Value As DataTable)
            m_Table = Value
        End Set
    End Property

    'Newline
    Private nl As String = ControlChars.NewLine 'vbNewline <-- Use nl variable!


    'Public Functions
    Public Sub ReadFile()
        Dim theFileStream As FileStream = Nothing
        Dim fileReader As StreamReader = Nothing
        Dim TextLine As String
        Dim delimArray(0) As Char

        delimArray(0) = ControlChars.Tab 'chDelimTab
        Dim InputRowArray() As String
        Dim x As Integer

        Dim col As DataColumn = Nothing
        Dim row As DataRow = Nothing

        Dim HtColIDToColName As New Hashtable
        Dim InputColumnCount As Integer = 0

        Try
            theFileStream = New FileStream(m_FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            fileReader = New StreamReader(theFileStream)
            ' Peek returns -1 at the end of the stream, which ends the loop.
            Do While (fileReader.Peek > 0)

                'get column headers into datacolumns
                TextLine = fileReader.ReadLine
                ' StringSplitOptions.None keeps empty fields, so a blank cell still counts
                ' toward the header's column count.
                InputRowArray = TextLine.Split(delimArray, StringSplitOptions.None)
                If Not InputRowArray Is Nothing Then
                    ' The header needs at least two tab-separated fields. Otherwise no table
                    ' is created, InputColumnCount stays 0, no data row can match it, and any
                    ' previously loaded table is left in place.
                    If InputRowArray.GetUpperBound(0) > 0 Then

                        'We want to add all columns first, then read the data for each row!
                        InputColumnCount = InputRowArray.GetUpperBound(0) + 1
                        ' Each read replaces the table. Any primary key set earlier is lost,
                        ' so CreateMatrixTablePrimaryKey must be called again after reading.
                        m_Table = New DataTable
                        For x = 0 To InputRowArray.GetUpperBound(0)
                            col = New DataColumn(InputRowArray(x).ToString.Trim.ToUpper, GetType(String))
                            ' Every index gets a name even when its column is a duplicate, so
                            ' the data loop can still address each field by position.
                            Try
                                m_Table.Columns.Add(col)
                            Catch ex As Exception
                                'Do Nothing In Case Field Name is a dupe
                            End Try
                            HtColIDToColName.Add(x, col.ColumnName)
                        Next
                    End If

                End If
                ' Only the first line is treated as the header. The loop exits after one pass.
                Exit Do
            Loop

            ' get data into datarows and add to table
            Do While (fileReader.Peek > 0)

                TextLine = fileReader.ReadLine
                InputRowArray = TextLine.Split(delimArray, StringSplitOptions.None)

                'Make sure that the row has the right number of entries
                'before we try to add it to the datatable!!!
                If (InputRowArray.GetUpperBound(0) + 1) = InputColumnCount Then
                    row = m_Table.NewRow


                    For x = 0 To InputRowArray.GetUpperBound(0)
                        ' Both indexes of a duplicated header name map to the same column, so
                        ' the later field's value overwrites the earlier one in this row.
                        row(HtColIDToColName(x)) = InputRowArray(x).ToString.Trim.ToUpper
                    Next
                    m_Table.Rows.Add(row)
                End If
            Loop

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so a failed read can leave the
            ' table partly filled or unchanged.
            Call bsMessageBox(ex.Message & nl & "[DatabaseTypesMatrix->ReadFile]", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")

        Finally

            If Not fileReader Is Nothing Then
                fileReader.Close()
                fileReader.Dispose()
                fileReader = Nothing
            End If
            If Not theFileStream Is Nothing Then
                theFileStream.Close()
                theFileStream.Dispose()
                theFileStream = Nothing
            End If

        End Try

    End Sub

    Public Sub WriteFile()
        Dim theFileStream As FileStream = Nothing
        Dim fileWriter As StreamWriter = Nothing
        Dim delim As String = ""
        Dim col As DataColumn = Nothing
        Dim row As DataRow = Nothing
        Dim OutLine As String = ""
        Dim Lf As String = ControlChars.Cr.ToString & ControlChars.Lf.ToString
        Dim firstColumn As Boolean = True
        Dim Val As String = ""

        Try
            If m_Table Is Nothing Then
                Throw New Exception("Matrix Table is null.  Please initialize first")
            End If
            ' FileMode.Create truncates an existing file before the rows are written.
            theFileStream = New FileStream(m_FileName, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
            fileWriter = New StreamWriter(theFileStream)

            ' write headers within column collection
            firstColumn = True
            delim = ""
            OutLine = ""
            For Each col In m_Table.Columns
                If firstColumn Then
                    delim = ""
                    firstColumn = False
                Else
                    delim = ControlChars.Tab.ToString
                End If
                OutLine = OutLine & delim & col.ColumnName
            Next
            fileWriter.WriteLine(OutLine)

            'write the field data for each row
            For Each row In m_Table.Rows
                firstColumn = True
                OutLine = ""
                For Each col In m_Table.Columns
                    If firstColumn Then
                        delim = ""
                        firstColumn = False
                    Else
                        delim = ControlChars.Tab.ToString
                    End If
                    Val = ""
                    If Not IsDBNull(row(col.ColumnName)) Then
                        ' DBNull is written as an empty field. ReadFile reads it back as an
                        ' empty string, not DBNull.
                        Val = CStr(row(col.ColumnName))
                    End If
                    ' Values are joined with tabs and no quoting. A value that contains a tab
                    ' or line break would change the field count and be dropped by ReadFile.
                    OutLine = OutLine & delim & Val
                Next
                fileWriter.WriteLine(OutLine)
            Next

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown. The file may already be truncated
            ' or partly written.
            Call bsMessageBox(ex.Message & Lf & "[DatabaseTypesMatrix->WriteFile]", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            If Not fileWriter Is Nothing Then
                fileWriter.Flush()
                fileWriter.Close()
                fileWriter.Dispose()
                fileWriter = Nothing
            End If
            If Not theFileStream Is Nothing Then
                theFileStream.Close()
                theFileStream.Dispose()
                theFileStream = Nothing
            End If
        End Try
    End Sub

    Public Sub CreateMatrixTablePrimaryKey()
        Dim column(1) As DataColumn
        ' With no table or a missing key column, the method returns silently and no key is
        ' set.
        If m_Table Is Nothing Then Return
        If Not (Me.DoesColumnExist("DBNAME") And Me.DoesColumnExist("DBTYPE")) Then
            ' Key cannot be created because one or more columns do not exist
            Return
        End If
        column(0) = m_Table.Columns("DBNAME")
        column(1) = m_Table.Columns("DBTYPE")
        ' Setting the key requires every DBNAME/DBTYPE pair in the current rows to be unique
        ' and non-null, or DataTable throws. Once it is set, adding a duplicate pair also
        ' throws.
        m_Table.PrimaryKey = column
    End Sub

    Public Function GetSortedTypesList() As ArrayList
        Dim SortedList As New SortedList
        Dim TypesList As New ArrayList
        Dim row As DataRow = Nothing
        Dim value As String = ""
        If Not m_Table Is Nothing Then

            For Each row In m_Table.Rows
                ' The table must have a DBTYPE column. Otherwise the row indexer throws.
                If Not IsDBNull(row("DBTYPE")) Then
                    value = CStr(row("DBTYPE"))
                    If value Is Nothing Then value = ""
                    If value.Trim <> "" Then
                        value = value.ToUpper
                        ' The existence check prevents SortedList.Add from throwing on a
                        ' repeated type. The list comes back sorted, each type once.
                        If SortedList(value) Is Nothing Then SortedList.Add(value, value)
                    End If
                End If
            Next

            For Each value In SortedList.Values
                TypesList.Add(value)
            Next

        End If
        ' Returns an empty list when no table is loaded.
        Return TypesList
    End Function

    Public Function GetSortedDatabaseList() As ArrayList
        'Create A List of Possible Database Names using the Database Name defined in each row
        Dim SortedList As New SortedList
        Dim DatabaseList As New ArrayList
        Dim row As DataRow = Nothing
        Dim value As String = ""
        If Not m_Table Is Nothing Then
            For Each row In m_Table.Rows
                If Not IsDBNull(row("DBNAME")) Then
                    value = CStr(row("DBNAME"))
                    If value Is Nothing Then value = ""
                    If value.Trim <> "" Then
                        value = value.ToUpper
                        ' The existence check prevents SortedList.Add from throwing on a
                        ' repeated name.
                        If SortedList(value) Is Nothing Then SortedList.Add(value, value)
                    End If
                End If
            Next
            For Each value In SortedList.Values
                DatabaseList.Add(value)
            Next
        End If

        Return DatabaseList
    End Function

    ''' <summary>
    ''' Example: a row with DBNAME=DB1 and DBTYPE=TEXT has VARCHAR in its DB2 column. Then
    ''' GetConversionInfo("db1","text","db2") returns ToFieldType=VARCHAR, with sizing and
    ''' decimal flags taken from the row DBNAME=DB2, DBTYPE=VARCHAR. If that row is missing, the
    ''' flags from the DB1 row are kept.
    ''' </summary>
    Public Function GetConversionInfo(ByVal FromDatabase As String, _
                                        ByVal FromFieldType As String, _
                                        ByVal ToDatabase As String) As DbFieldConversionInfo


        'FromDatabase  +  FromFieldType
        '   identifies a row of info
        '   the column named ToDatabase holds the target field type
        '   sizing and decimal flags are taken from the target database's row for that type

        'To store the conversion information
        Dim CsrmConversionInfo As DbFieldConversionInfo = Nothing

        'Test Flags
        Dim fDoesDbExistAtAll As Boolean = False
        Dim fDoesFromFieldTypeExistInDB As Boolean = False

        'Temp Vars
        Dim TableRowName As String = ""
        Dim TableRowType As String = ""
        Dim ToFieldType As String = ""
        Dim Sizg As String = ""
        Dim Dec As String = ""
        Dim ErrMsg As String = ""

        'Validate Input
        If FromDatabase Is Nothing Then FromDatabase = ""
        If FromFieldType Is Nothing Then FromFieldType = ""
        If ToDatabase Is Nothing Then ToDatabase = ""

        ' Clean Input
        FromDatabase = nvlUpper(FromDatabase)
        FromFieldType = nvlUpper(FromFieldType)
        ToDatabase = nvlUpper(ToDatabase)

        'Main Logic Begins Here
        If Not m_Table Is Nothing Then
            'Does the matrix table let us convert to this DB
            If DoesColumnExist(ToDatabase) Then
                'Find FromDataBase Info Row In Matrix
                'Verify That From Database Entry Exists
                For Each RowData As DataRow In m_Table.Rows
                    ' The DBNAME, DBTYPE, INCLSIZING and INCLDEC columns must exist. Otherwise
                    ' the row lookup raises an exception that is not caught here.
                    If Not IsDBNull(RowData("DBNAME")) Then
                        'Is this row Corrected From Database field
                        TableRowName = CStr(RowData("DBNAME"))
                        TableRowName = nvlUpper(TableRowName)
                        If TableRowName = FromDatabase Then
                            fDoesDbExistAtAll = True
                            'Does the database have the expected from field
                            If Not IsDBNull(RowData("DBTYPE")) Then
                                'Is this row the correct from database AND from Type field
                                TableRowType = CStr(RowData("DBTYPE"))
                                TableRowType = nvlUpper(TableRowType)
                                If TableRowType = FromFieldType Then
                                    'OK We Found The Row That Matches Our From Specs
                                    fDoesFromFieldTypeExistInDB = True

                                    'Now Set Temp Vars to Current Row Values
                                    ToFieldType = ""
                                    Sizg = ""
                                    Dec = ""
                                    If Not IsDBNull(RowData(ToDatabase)) Then
                                        ToFieldType = nvlUpper(CStr(RowData(ToDatabase)))
                                    End If
                                    If Not IsDBNull(RowData("INCLSIZING")) Then
                                        Sizg = CStr(RowData("INCLSIZING"))
                                        Sizg = nvlUpper(Sizg)
                                    End If
                                    If Not IsDBNull(RowData("INCLDEC")) Then
                                        Dec = CStr(RowData("INCLDEC"))
                                        Dec = nvlUpper(Dec)
                                    End If

                                    CsrmConversionInfo = New DbFieldConversionInfo
                                    CsrmConversionInfo.FromDatabase = FromDatabase
                                    CsrmConversionInfo.FromFieldType = FromFieldType
                                    CsrmConversionInfo.ToDatabase = ToDatabase
                                    CsrmConversionInfo.ToFieldType = ToFieldType
                                    CsrmConversionInfo.ToInclDecimals = Dec
                                    CsrmConversionInfo.ToInclSizing = Sizg

                                    ' The first row that matches the source database and type
                                    ' wins. Later duplicate rows are ignored.
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next 'For Each RowData As DataRow In m_Table.Rows

                'The FROM info was found, now get the sizing and decimal values from the TO info
                If Not CsrmConversionInfo Is Nothing Then
                    For Each RowData As DataRow In m_Table.Rows
                        If Not IsDBNull(RowData("DBNAME")) Then
                            'Is this row the correct To Database field
                            TableRowName = CStr(RowData("DBNAME"))
                            TableRowName = nvlUpper(TableRowName)
                            If TableRowName = ToDatabase Then
                                fDoesDbExistAtAll = True
                                'Does the database have the expected to field
                                If Not IsDBNull(RowData("DBTYPE")) Then
                                    'Is this row the correct to database AND to Type field
                                    TableRowType = CStr(RowData("DBTYPE"))
                                    TableRowType = nvlUpper(TableRowType)
                                    ' An empty target type matches a target row whose DBTYPE
                                    ' is blank.
                                    If TableRowType = CsrmConversionInfo.ToFieldType Then
                                        'OK We Found The Row That Matches Our To Specs
                                        Sizg = ""
                                        Dec = ""

                                        If Not IsDBNull(RowData("INCLSIZING")) Then
                                            Sizg = CStr(RowData("INCLSIZING"))
                                            Sizg = nvlUpper(Sizg)
                                        End If
                                        If Not IsDBNull(RowData("INCLDEC")) Then
                                            Dec = CStr(RowData("INCLDEC"))
                                            Dec = nvlUpper(Dec)
                                        End If
                                        'Now write to the previously created CsrmConversionInfo object
                                        If CsrmConversionInfo Is Nothing Then Exit For
                                        CsrmConversionInfo.ToInclDecimals = Dec
                                        CsrmConversionInfo.ToInclSizing = Sizg

                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next 'For Each RowData As DataRow In m_Table.Rows
                Else
                    ErrMsg = "The source database [" & FromDatabase & "] and data type [" & FromFieldType & "] does not exist in the type mapping definition"
                End If 'If Not CsrmConversionInfo Is Nothing Then
            Else
                ErrMsg = "The destination database [" & ToDatabase & "] does not exist in the type mapping definition"

            End If 'If DoesColumnExist(ToDatabase) Then
        End If 'If Not m_Table Is Nothing Then
        If ErrMsg Is Nothing Then ErrMsg = ""
        If ErrMsg.Trim = "" Then
            ' When no table is loaded, no earlier message is set, so the error reports the
            ' source database as missing.
            If Not fDoesDbExistAtAll Then
                ErrMsg = "Unable to find specified database [" & FromDatabase & "] in the type mapping definition"
            ElseIf Not fDoesFromFieldTypeExistInDB Then
                ErrMsg = "Unable to find specified From data type [" & FromFieldType & "] in the type mapping definition"
            End If
        End If
        'Throw Errors if Neccessary
        If ErrMsg.Trim <> "" Then
            ' Every lookup failure is thrown, unlike ReadFile and WriteFile, which only show a
            ' message.
            Throw New Exception(ErrMsg)
        End If

        'Return Call Results
        GetConversionInfo = CsrmConversionInfo

    End Function

    Private Function DoesColumnExist(ByVal ColName As String) As Boolean
        Dim ColInfo As DataColumn = Nothing
        DoesColumnExist = False
        If Not m_Table Is Nothing Then
            ColName = nvlUpper(ColName)
            For Each ColInfo In m_Table.Columns
                ' Both sides are compared upper-cased, so a header loaded as "db2" matches
                ' "DB2".
                If ColInfo.ColumnName.ToUpper = ColName Then
                    DoesColumnExist = True
                    Exit For
                End If
            Next 'For Each ColInfo in m_Table.Columns
        End If 'If Not m_Table Is Nothing Then

    End Function

    ''' <summary>
    ''' Maps Nothing to "" and upper-cases and trims with the current culture, so the
    ''' comparisons in this class ignore case and surrounding spaces.
    ''' </summary>
    Private Function nvlUpper(ByVal str As String) As String
        If str Is Nothing Then str = ""
        str = str.ToUpper.Trim
        nvlUpper = str
    End Function

End Class

''' <summary>
''' All fields start as "" rather than Nothing. The sizing and decimal fields hold the
''' upper-cased flag text from the matrix without interpreting it.
''' </summary>
Public Class DbFieldConversionInfo
    Public FromDatabase As String = ""
    Public FromFieldType As String = ""
    Public ToDatabase As String = ""
    Public ToFieldType As String = ""
    Public ToInclSizing As String = ""
    Public ToInclDecimals As String = ""
End Class
