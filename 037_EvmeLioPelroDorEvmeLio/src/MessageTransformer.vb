Imports PelmeRix.CRTextFiles
''' <summary>
''' Converts an EDI file into a delimited text file, using a schema deserialized into a Message.
''' Each mapped element becomes an output column, and a row is written whenever an element with its
''' write flag set is read.
''' </summary>
Public Class MessageTransformer

#Region "Variables & Constructor"

    Private m_message As Message

    Private m_Fs As CRTextFileStructure

    Private m_EdiFile, m_TextFile As String
    Private m_SchemaFile As String

    Private m_EDIDelimiter As EDITextParser.DelimiterTypes
    Private m_EDIDelimiterOther As Integer

    Private m_EDIEOLMarker As EDITextParser.EOLMarkers
    Private m_EDIEOLMarkerOther As Integer


    Private m_TextDelimiter As CRTextClass.DelimiterTypes
    Private m_TextDelimiterOther As Integer

    Private m_TextEOLMarker As CRTextClass.EOFMarkers


    Private m_EdiTextParser As EDITextParser
    Private m_TextWriter As CRTextClass
    Private m_TextReader As CRTextClass

    Private m_ErrorFlag As Boolean
    Private m_LastError As String


    ''' <summary>
    ''' Holds ClearFieldsStruct entries built from the schema by LoadClearFieldsArray. Each entry
    ''' names a column to blank when the segment in SegmentTrigger is read.
    ''' </summary>
    Private m_ClearFieldsArray As ArrayList
    Private Structure ClearFieldsStruct
        Dim FieldName As String
        Dim dataType As String
        Dim SegmentTrigger As String
    End Structure


    ''' <summary>
    ''' Counts the rows written by the current conversion. It is reset at the start of each
    ''' _RunConversion and passed to OnWriteLine after every write.
    ''' </summary>
    Private m_WriteCounter As Long

#Region "Event Declarations"
    ''' <summary>
    ''' Raised once per row written. LineCount is 1 for the first row.
    ''' </summary>
    Public Event OnWriteLine(ByVal LineCount As Long)

#End Region

    Public Sub New(ByVal SchemaFile As String, ByVal EdiFile As String, ByVal TextFile As String)
        MyBase.New()

        m_EdiFile = EdiFile
        m_TextFile = TextFile
        m_SchemaFile = SchemaFile

        m_ClearFieldsArray = New ArrayList()

        m_WriteCounter = 0

        m_LastError = ""
        m_ErrorFlag = False
    End Sub

    ''' <summary>
    ''' Leaves the EDI and text file names empty. Both must be set through EDIFile and TextFile
    ''' before RunConversion, because BasicValidation rejects an EDI file that does not exist.
    ''' </summary>
    Public Sub New(ByVal SchemaFile As String)

        m_EdiFile = ""
        m_TextFile = ""
        m_SchemaFile = SchemaFile

        m_ClearFieldsArray = New ArrayList()

        m_WriteCounter = 0

        m_LastError = ""
        m_ErrorFlag = False

    End Sub

#End Region

#Region "Properties"

    '///<summary>
    '/// Property used to set or retrieve the Text File name to be used during the conversion process.
    '/// <para>The path to the text file must be set here like <code>c:\somepath\somefile.txt</code></para>
    '///</summary>
    Public Property TextFile() As String
        Get
            Return m_TextFile
        End Get
        Set(ByVal Value As String)
            m_TextFile = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the EDI File name to be used during the conversion process
    '/// <para>The path to the EDI file must be set here like <code>c:\somepath\somefile.edi</code></para>
    '///</summary>
    Public Property EDIFile() As String
        Get
            Return m_EdiFile
        End Get
        Set(ByVal Value As String)
            m_EdiFile = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the Schema file used during the conversion process.  This is the 
    '/// format of the <code>.xml</code> that gets exported from EvmeLio.
    '/// <para>
    '/// The path to the file must be specified here in the form <code>c:\somepath\somefile.txt</code>
    '/// </para>
    '///</summary>
    Public Property SchemaFile() As String
        Get
            Return m_SchemaFile
        End Get
        Set(ByVal Value As String)
            m_SchemaFile = Value
        End Set
    End Property


    '///<summary>
    '/// Property used to return all of the information held within the EDI file according to the standard 
    '/// schema definition.
    '/// <para>This object is returned from the call to Run Conversion</para>
    '///</summary>
    Public ReadOnly Property EdiMessage() As Message
        Get
            Return m_message
        End Get
    End Property
    '///<summary>
    '/// Property used to set or retrieve the Text file delimiter value to be used during the conversion process.
    '/// <para>This is an enumerated type that allows the following values: 
    '/// <code>
    '/// NONE
    '/// SINGLEQUOTE
    '/// DOUBLEQUOTE
    '/// OTHER
    '/// </code>
    '/// Setting this to <code>OTHER</code> will also require setting the <code>TextDelimiterOther</code> 
    '/// property, if you wish to specify an alternate value.
    '/// </para>
    '///</summary>
    Public Property TextDelimiter() As CRTextClass.DelimiterTypes
        Get
            Return m_TextDelimiter
        End Get
        Set(ByVal Value As CRTextClass.DelimiterTypes)
            m_TextDelimiter = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the Text file delimiter value IF an ALTERNATE value has been
    '/// specified in the <code>TextDelimiter</code> property above.
    '/// <para>This value needs to be a valid ASCII text integer (non-negative).  For example: 
    '/// <code>
    '/// 'Will set the text delimiter to the tilde ~ character
    '/// objMessageTransformer.TextDelimiterOther = 126
    '/// </code>
    '/// <para>This property is only applicable if the <code>TextDelimiter</code> property has been set to <code>OTHER</code></para>
    '/// </para>
    '///</summary>
    Public Property TextDelimiterOther() As Integer
        Get
            Return m_TextDelimiterOther
        End Get
        Set(ByVal Value As Integer)
            m_TextDelimiterOther = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the Text file's End of Line marker value to be used during the conversion process.
    '/// <para>This is an enumerated type that allows the following values: 
    '/// <code>
    '/// NONE
    '/// LF
    '/// CR
    '/// CRLF
    '/// OTHER
    '/// </code>
    '/// Setting this to <code>OTHER</code> will also require setting the <code>TextEOLMarkerOther</code> 
    '/// property, if you wish to specify an alternate value.
    '/// </para>
    '///</summary>
    Public Property TextEOLMarker() As CRTextClass.EOFMarkers
        Get
            Return m_TextEOLMarker
        End Get
        Set(ByVal Value As CRTextClass.EOFMarkers)
            m_TextEOLMarker = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the EDI file's Delimiter marker value to be used during the conversion process.
    '/// <para>This is an enumerated type that allows the following values: 
    '/// <code>
    '/// COMMA
    '/// TAB
    '/// OTHER
    '/// </code>
    '/// Setting this to <code>OTHER</code> will also require setting the <code>EDIDelimiterOther</code> 
    '/// property, if you wish to specify an alternate value.
    '/// </para>
    '///</summary>
    Public Property EDIDelimiter() As EDITextParser.DelimiterTypes
        Get
            Return m_EDIDelimiter
        End Get
        Set(ByVal Value As EDITextParser.DelimiterTypes)
            m_EDIDelimiter = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the EDI file Delimiter value IF an ALTERNATE value has been
    '/// specified in the <code>EDIDelimiter</code> property above.
    '/// <para>This value needs to be a valid ASCII text integer (non-negative).  For example: 
    '/// <code>
    '/// 'Will set the EDI delimiter to the tilde ~ character
    '/// objMessageTransformer.EDIDelimiterOther = 126
    '/// </code>
    '/// <para>This property is only applicable if the <code>EDIDelimiter</code> property has been set to <code>OTHER</code></para>
    '/// </para>
    '///</summary>
    Public Property EDIDelimiterOther() As Integer
        Get
            Return m_EDIDelimiterOther
        End Get
        Set(ByVal Value As Integer)
            m_EDIDelimiterOther = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to set or retrieve the EDI file's End of Line marker value to be used during the conversion process.
    '/// <para>This is an enumerated type that allows the following values: 
    '/// <code>
    '/// NONE
    '/// LF
    '/// CR
    '/// CRLF
    '/// OTHER
    '/// </code>
    '/// Setting this to <code>OTHER</code> will also require setting the <code>EDIEOLMarkerOther</code> 
    '/// property, if you wish to specify an alternate value.
    '/// </para>
    '///</summary>
    Public Property EDIEOLMarker() As EDITextParser.EOLMarkers
        Get
            Return m_EDIEOLMarker
        End Get
        Set(ByVal Value As EDITextParser.EOLMarkers)
            m_EDIEOLMarker = Value
        End Set
    End Property


    '///<summary>
    '/// Property used to set or retrieve the EDI input file's End of Line marker value to be used during the conversion process.
    '/// <para>This value needs to be a valid ASCII text integer (non-negative).  For example: 
    '/// <code>
    '/// 'Will set the EOL marker to the tilde ~ character
    '/// objMessageTransformer.EDIEOLMarkerOther = 126
    '/// </code>
    '/// <para>This property is only applicable if the <code>EDIEOLMarker</code> property has been set to <code>OTHER</code></para>
    '/// </para>
    '///</summary>
    Public Property EDIEOLMarkerOther() As Integer
        Get
            Return m_EDIEOLMarkerOther
        End Get
        Set(ByVal Value As Integer)
            m_EDIEOLMarkerOther = Value
        End Set
    End Property

    '///<summary>
    '/// Property used to retrieve the Last error message that occurred.
    '/// This is only applicable to EDI to Text conversions
    '///</summary>
    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

    '///<summary>
    '/// Property used to retrieve whether or not an error has occurred.
    '/// This is only applicable to EDI to Text conversions
    '///</summary>
    Public ReadOnly Property IsError() As Boolean
        Get
            Return m_ErrorFlag
        End Get
    End Property

#End Region

#Region "Cleanup"

    ''' <summary>
    ''' Releases the schema, parser, file structure, writer and reader. When IsError is True it also
    ''' sets IsError. LastError is replaced only when ErrorString is not Nothing, so passing Nothing
    ''' keeps the previous message.
    ''' </summary>
    Public Sub CleanUpAll(ByVal IsError As Boolean, ByVal ErrorString As String)

        If IsError Then
            m_ErrorFlag = True

            If Not ErrorString Is Nothing Then
                m_LastError = ErrorString
            End If

        End If


        ' Clearing m_Fs here means every public entry point rebuilds the column structure from the
        ' schema on its next call.
        If Not m_message Is Nothing Then
            m_message = Nothing
        End If


        If Not m_EdiTextParser Is Nothing Then
            m_EdiTextParser.Cleanup()
            m_EdiTextParser = Nothing
        End If


        If Not m_Fs Is Nothing Then
            m_Fs = Nothing
        End If

        If Not m_TextWriter Is Nothing Then
            m_TextWriter.Cleanup()

            m_TextWriter = Nothing
        End If

        If Not m_TextReader Is Nothing Then
            m_TextReader.Cleanup()

            m_TextReader = Nothing
        End If



    End Sub

    ''' <summary>
    ''' Releases the same objects as the overload above but leaves IsError and LastError untouched.
    ''' </summary>
    Public Sub CleanUpAll()

        If Not m_message Is Nothing Then
            m_message = Nothing
        End If


        If Not m_EdiTextParser Is Nothing Then
            m_EdiTextParser.Cleanup()
            m_EdiTextParser = Nothing
        End If


        If Not m_Fs Is Nothing Then
            m_Fs = Nothing
        End If

        If Not m_TextWriter Is Nothing Then
            m_TextWriter.Cleanup()

            m_TextWriter = Nothing
        End If


        If Not m_TextReader Is Nothing Then
            m_TextReader.Cleanup()

            m_TextReader = Nothing
        End If

    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Checks that the schema file and the EDI file exist. On the first missing file it sets the
    ''' error state and returns False. An empty file name counts as missing.
    ''' </summary>
    Private Function BasicValidation() As Boolean

        m_ErrorFlag = False
        m_LastError = ""

        If Not System.IO.File.Exists(m_SchemaFile) Then
            m_ErrorFlag = True
            m_LastError = "Specified schema file does not exist"
            Return False
        End If

        If Not System.IO.File.Exists(m_EdiFile) Then
            m_ErrorFlag = True
            m_LastError = "Specified EDI file does not exist"
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds one error text with these parts: the exception message, the inner exception message
    ''' in brackets, the caller context in udf, and then the stack trace after a blank line. When Ex
    ''' is Nothing, msg is never assigned and Nothing is returned.
    ''' </summary>
    Private Function ParseException(ByVal Ex As System.Exception, ByVal udf As String) As String

        Dim msg As String

        Dim sLF As String = vbCrLf

        If Ex Is Nothing = False Then
            msg = Ex.Message

            If Ex.InnerException Is Nothing = False Then
                msg = msg & sLF & " [" & Ex.InnerException.Message & "]"
            End If

            If udf Is Nothing = False Then
                msg = msg & sLF & udf
            End If

            If Ex.StackTrace Is Nothing = False Then
                msg = msg & sLF & sLF & Ex.StackTrace
            End If

        End If

        Return msg

    End Function


#End Region

#Region "Methods"

    '///<summary>
    '/// Method used to fire off the conversion of the EDI file into the Text output file.
    '///<para>This method set the EDI schema to be used for the conversion as well as set the EDI file and the text output file, plus several other text parsing settings.
    '///This information does not need to be resubmitted just to run a conversion of a different file.  You need to set the Text file and EDI input file and call the <b>RunConversion</b>
    '///again to generate the output Text file.
    '///</para>
    '///</summary>
    Public Function RunConversion() As Boolean

        ' The error state is reset here because CleanUpAll only ever sets the flag. A failure from
        ' an earlier run would otherwise still show.
        m_ErrorFlag = False
        m_LastError = ""

        'Basic setup checking just to see if a schema file has been specified
        If BasicValidation() Then

            'Load the EDI Schema
            Try

                ' The order of these steps matters. BuildTextOutputStructures and
                ' InitializeParentSegments both throw unless LoadSchema has produced m_message.
                ' The writer needs m_Fs for its columns.
                LoadSchema()

                If Not m_message Is Nothing Then
                    'Very good
                Else

                    CleanUpAll(True, "Error: Schema message is Nothing in RunConversion->LoadSchema")
                    Return False

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "RunConversion->LoadSchema"))
                Return False

            End Try

            'Build the Text Output Structures
            Try

                BuildTextOutputStructures()

                If Not m_Fs Is Nothing Then
                    'Very good
                Else

                    CleanUpAll(True, "Text Output File Structure Is Nothing in RunConversion->BuildTextOutputStructure")
                    Return False

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "RunConversion->BuildTextOutputStructures"))
                Return False

            End Try

            'Initialize the EDI Text Parser
            Try

                If InitializeEDITextParser() Then
                    'Very Good
                Else

                    CleanUpAll(True, "Error initializing EDITextParser in RunConversion->InitializeEDITextParser")
                    Return False

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "RunConversion->InitializeEDITextParser"))
                Return False

            End Try


            'Initialize the Text Writer
            Try

                If InitializeTextWriter() Then
                    'Very good
                Else

                    CleanUpAll(True, "Error: Initializing Text Writer in RunConversion->InitializeTextWriter")
                    Return False

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "RunConversion->InitializeTextWriter"))
                Return False

            End Try

            Try

                'Initialize Parent Segments so that we have some relationship between Child Segments - Elements - Parents
                InitializeParentSegments()

                'OK, we should be ready to go at this point
                _RunConversion()

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "RunConversion->_RunConversion"))
                Return False

            End Try


            ' Releases the parser and the writer once every record has been processed. If
            ' validation fails, no branch returns, so the function returns False with the error
            ' set by BasicValidation.
            CleanUpAll(False, "")

            Return True


        End If

    End Function

    ''' <summary>
    ''' Reads the EDI file record by record into a single reused TextRow. Column values carry over
    ''' from one segment to the next until they are overwritten or cleared by a segment trigger.
    ''' This is how header values repeat on every detail row.
    ''' </summary>
    Private Sub _RunConversion()

        Dim TextRow As CRTextRow = m_TextWriter.GetNewRow()

        m_WriteCounter = 0


        Dim segmentId As String
        Dim curSegment As Segment
        Dim curElement As Element

        ' Starts as a non-Nothing array so the loop runs at least once. The loop ends when GetNext
        ' returns Nothing.
        Dim curArray() As String = New String() {"", ""}
        Dim ecollection As Elements


        'Main Processing Loop

        Do While Not curArray Is Nothing

            curArray = m_EdiTextParser.GetNext()

            segmentId = m_EdiTextParser.CurrentSegment

            If Not curArray Is Nothing Then

                ' Records with a blank segment id are skipped, and so are ids that match no schema
                ' segment.
                If segmentId <> "" Then

                    m_message.GetSegmentByStartTag(segmentId, curSegment)

                    If Not curSegment Is Nothing Then

                        'First, Clear out any fields that need to be blanked for this new segment type before we start putting values into the textrow
                        Me.ClearFieldsOnSegmentTrigger(segmentId, TextRow)

                        'Return the elements in the proper output sort order
                        ecollection = GetElementsByReadOrder(curSegment.Elements)

                        For Each curElement In ecollection

                            ' An element whose position lies beyond the fields read for this
                            ' record is skipped entirely, including its write flag.
                            If curElement.position <= curArray.GetUpperBound(0) Then

                                'Before we add this value to the TextRow,
                                'determine if the flag for column output has been set
                                'if it HAS been set, then check the If condition before
                                'adding it to the TextOutput
                                If Not curElement.mappedColumnName Is Nothing AndAlso curElement.mappedColumnName.Trim <> "" Then

                                    ' With OutputIfFlag set, the value is stored only when the
                                    ' field at IfPosition equals IfEquals exactly. Otherwise, or
                                    ' when IfPosition is out of range, the column keeps its
                                    ' previous value.
                                    If curElement.OutputIfFlag Then

                                        'check it's if statement
                                        If curElement.IfPosition <= curArray.GetUpperBound(0) Then

                                            If curArray(curElement.IfPosition) = curElement.IfEquals Then

                                                TextRow.SetValue(curElement.mappedColumnName, ValidateValue(curElement.dataType, curArray(curElement.position)))

                                            End If

                                        End If

                                    Else

                                        TextRow.SetValue(curElement.mappedColumnName, ValidateValue(curElement.dataType, curArray(curElement.position)))


                                    End If

                                End If


                                'Now check to see if the element has the Write Flag Set to do a Text File Write
                                If curElement.writeflag Then
                                    m_TextWriter.Write(TextRow)
                                    ' Each row is flushed before OnWriteLine is raised.
                                    m_TextWriter.ManualFlush()
                                    m_WriteCounter = m_WriteCounter + 1

                                    RaiseEvent OnWriteLine(m_WriteCounter)

                                End If

                            End If

                        Next


                    End If

                End If

            End If

        Loop


    End Sub

    ''' <summary>
    ''' Reads the text file back into a DataTable, using the column structure rebuilt from the
    ''' schema. The schema should match the one used when the file was written. BasicValidation also
    ''' requires EDIFile to name an existing file. On failure the function returns Nothing and the
    ''' error state is set.
    ''' </summary>
    Public Function GetOutputDataTable() As DataTable

        If BasicValidation() Then

            'Load the EDI Schema
            Try

                LoadSchema()

                If Not m_message Is Nothing Then
                    'Very good
                Else

                    CleanUpAll(True, "Error: Schema message is Nothing in GetOutputDataTable->LoadSchema")
                    Return Nothing

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "GetOutputDataTable->LoadSchema"))
                Return Nothing

            End Try

            'Build the Text Output Structures
            Try

                BuildTextOutputStructures()

                If Not m_Fs Is Nothing Then
                    'Very good
                Else

                    CleanUpAll(True, "Text Output File Structure Is Nothing in GetOutputDataTable->BuildTextOutputStructure")
                    Return Nothing

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "GetOutputDataTable->BuildTextOutputStructures"))
                Return Nothing

            End Try

            'Initialize the Text Reader
            Try

                If InitializeTextReader() Then
                    'Very good
                Else

                    CleanUpAll(True, "Error: Initializing Text Reader in GetOutputDataTable->InitializeTextReader")
                    Return Nothing

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "GetOutputDataTable->InitializeTextReader"))
                Return Nothing

            End Try


            'Get the datatable from the TextFile
            Dim dt As DataTable
            Try

                dt = m_TextReader.GetDataTable()

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "GetOutputDataTable->GetDataTable"))
                Return Nothing

            End Try

            ' Releases the reader and the other objects. The returned DataTable is kept by the
            ' caller.
            CleanUpAll(False, "")

            Return dt

        End If

    End Function

    '///<summary>
    '/// Method used to load the Schema file for a specific EDI file.  This method needs to be called before calling the 
    '/// Run conversion method.<para>This acts as the EDI Schema definition for the conversion routines that the MessageTransformer
    '/// will use.</para>
    '///</summary>
    Public Sub LoadSchema()

        Try

            'First, check if it exists
            If Not System.IO.File.Exists(m_SchemaFile) Then
                ' This check repeats BasicValidation because LoadSchema is public and can be
                ' called on its own.
                Throw New Exception("Schema file does not exist - [" & m_SchemaFile & "]")
            End If

            'OK, file exists, so lets load it
            m_message = New Message
            ' The message created above is replaced by the object that Deserialize returns.
            m_message = m_message.Deserialize(m_SchemaFile)

            If Not m_message Is Nothing Then
                'OK, got a message object, lets look through the readflag data
                'and create a clearfields array thats in memory to be used when writing rows
                LoadClearFieldsArray()
            End If


        Catch Ex As System.Exception
            Throw Ex
        End Try

    End Sub

    Public Sub LoadClearFieldsArray()

        If m_message Is Nothing Then Exit Sub

        If m_ClearFieldsArray Is Nothing Then
            m_ClearFieldsArray = New ArrayList()
        Else
            m_ClearFieldsArray.Clear()
        End If

        For Each curSegment As Segment In m_message.Segments
            GetClearFields(curSegment)
        Next

    End Sub

    ''' <summary>
    ''' Adds an entry for each element that has a mapped column, clearvalue set and a non-blank
    ''' clearonsegment. It then recurses into child segments, so nested segments contribute entries
    ''' too.
    ''' </summary>
    Private Sub GetClearFields(ByVal segment As Segment)

        Dim innerElement As Element
        Dim curClears As ClearFieldsStruct

        For Each innerElement In segment.Elements

            With innerElement

                If Not .mappedColumnName Is Nothing AndAlso .mappedColumnName.Trim <> "" Then

                    If .clearvalue = True AndAlso Not .clearonsegment Is Nothing AndAlso .clearonsegment.Trim <> "" Then

                        curClears = New ClearFieldsStruct()
                        curClears.FieldName = .mappedColumnName
                        curClears.SegmentTrigger = .clearonsegment
                        curClears.dataType = .dataType

                        m_ClearFieldsArray.Add(curClears)

                    End If

                End If

            End With

        Next


        Dim curSegment As Segment

        For Each curSegment In segment.Segments

            GetClearFields(curSegment)

        Next

    End Sub

    ''' <summary>
    ''' An existing m_Fs is reused and extended. CreateFileStructureItem skips column names that are
    ''' already present.
    ''' </summary>
    Private Sub BuildTextOutputStructures()

        If m_message Is Nothing Then
            Throw New System.Exception("Message object has not been loaded, call LoadSchema first")
        End If

        If m_Fs Is Nothing Then
            m_Fs = New CRTextFileStructure()
        End If

        Dim segment As Segment

        For Each segment In m_message.Segments
            CreateFileStructureItem(segment)
        Next


    End Sub

    ''' <summary>
    ''' Adds one column per distinct trimmed mapped column name, walking this segment and then its
    ''' children depth-first. The first element mapped to a name decides its data type and size.
    ''' Later elements with the same name add nothing.
    ''' </summary>
    Private Sub CreateFileStructureItem(ByVal segment As Segment)

        Dim curStruct As TextFileStructure
        Dim newStruct As TextFileStructure
        Dim element As Element

        For Each element In segment.Elements

            If Not element.mappedColumnName Is Nothing AndAlso element.mappedColumnName.Trim <> "" Then

                ' A lookup that throws is treated the same as "column not present".
                Try
                    curStruct = m_Fs.ItemData(element.mappedColumnName.Trim)
                Catch ex As System.Exception
                    curStruct = Nothing
                End Try

                If curStruct Is Nothing Then

                    'OK, here, we build out the object(s)
                    newStruct = New TextFileStructure

                    newStruct.ActualColumnName = element.mappedColumnName.Trim
                    newStruct.AliasColumnName = element.mappedColumnName.Trim
                    newStruct.Datatype = element.dataType
                    newStruct.IsKey = False
                    ' Every generated column has no decimals and is not a key.
                    newStruct.ColumnSize = element.size
                    newStruct.ColumnDecs = 0


                    'Add the structure to the CR File Structure for Text File Output
                    m_Fs.Add(newStruct)

                End If


            End If

        Next

        Dim innerSegment As Segment

        For Each innerSegment In segment.Segments

            CreateFileStructureItem(innerSegment)

        Next

    End Sub

    Private Function InitializeEDITextParser() As Boolean

        Dim RetValue As Boolean = True

        Try
            m_EdiTextParser = New EDITextParser(m_EdiFile)

            m_EdiTextParser.EOLMarker = m_EDIEOLMarker
            ' The integer is passed as its decimal text. For example, 126 becomes "126".
            m_EdiTextParser.EOLMarkerOther = CStr(m_EDIEOLMarkerOther)
            ' The EDI and text settings are applied before Initialize so the parser reads with
            ' them from the first record.
            m_EdiTextParser.TextDelimiter = m_EDIDelimiter
            m_EdiTextParser.TextDelimiterOther = m_EDIDelimiterOther

            m_EdiTextParser.Initialize()
        Catch Ex As System.Exception
            Throw Ex
        End Try

        Return RetValue

    End Function

    Private Function InitializeTextWriter() As Boolean

        m_TextWriter = New CRTextClass(m_TextFile, m_Fs)

        m_TextWriter.EOFMarker = m_TextEOLMarker
        m_TextWriter.TextDelimiter = m_TextDelimiter
        m_TextWriter.TextDelimiterOther = m_TextDelimiterOther

        ' On failure, the writer's own LastError is thrown so the caller's catch records it
        ' through ParseException. The function either returns True or throws.
        If m_TextWriter.Initialize(PelmeRix.CRTextFiles.CRTextClass.InitTypes.InitForFileWrite) Then
            'Very Good
        Else
            Throw New System.Exception(m_TextWriter.LastError)
        End If

        Return True

    End Function

    Private Function InitializeTextReader() As Boolean

        m_TextReader = New CRTextClass(m_TextFile, m_Fs)

        m_TextReader.EOFMarker = m_TextEOLMarker
        m_TextReader.TextDelimiter = m_TextDelimiter
        m_TextReader.TextDelimiterOther = m_TextDelimiterOther

        ' Uses the same delimiter and end-of-line settings as the writer. A file written with
        ' other settings will not read back into the same columns.
        If m_TextReader.Initialize(PelmeRix.CRTextFiles.CRTextClass.InitTypes.InitForFileRead) Then
            'Very Good
        Else
            Throw New System.Exception(m_TextReader.LastError)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Top-level segments get the parent "MESSAGE". Every element gets the start tag of the segment
    ''' that directly contains it. Every child segment gets its parent's start tag.
    ''' </summary>
    Private Sub InitializeParentSegments()

        If m_message Is Nothing Then
            Throw New System.Exception("Message object has not been loaded, call LoadSchema first")
        End If

        For Each segment As Segment In m_message.Segments
            segment.ParentSegment = "MESSAGE"
            SetParentSegment(segment, segment.startTag)
        Next

    End Sub

    Private Sub SetParentSegment(ByVal segment As Segment, ByVal startTag As String)

        For Each element As Element In segment.Elements
            element.ParentSegment = startTag
        Next

        For Each innersegment As Segment In segment.Segments
            innersegment.ParentSegment = startTag
            SetParentSegment(innersegment, innersegment.startTag)
        Next

    End Sub

    '///<summary>
    '/// Method used to get a copy of the internally created Text File Structure object
    '/// only if the internal file structure needs to be modified.
    '/// <para>This method loads the schema itself and returns Nothing if the schema file does not exist. 
    '/// This object is the object that is then parsed to the CRTextFiles object to create the outputted Text files</para>
    '///</summary>
    Public Function GetFileStructure() As CRTextFileStructure

        Dim bOK As Boolean

        'First, check if it exists
        If Not System.IO.File.Exists(m_SchemaFile) Then
            Return Nothing
        Else
            bOK = True
        End If

        If bOK Then

            'Load the EDI Schema
            Try

                LoadSchema()

                If Not m_message Is Nothing Then
                    'Very good
                Else

                    CleanUpAll(True, "Error: Schema message is Nothing in GetFileStructure->LoadSchema")
                    Return Nothing

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "GetFileStructure->LoadSchema"))
                Return Nothing

            End Try

            'Build the Text Output Structures
            Try

                BuildTextOutputStructures()

                If Not m_Fs Is Nothing Then
                    'Very good
                Else

                    CleanUpAll(True, "Text Output File Structure Is Nothing in GetFileStructure->BuildTextOutputStructure")
                    Return Nothing

                End If

            Catch Ex As System.Exception

                CleanUpAll(True, ParseException(Ex, "GetFileStructure->BuildTextOutputStructures"))
                Return Nothing

            End Try

            Dim TextObj As PelmeRix.CRTextFiles.TextFileStructure
            Dim RetValue As PelmeRix.CRTextFiles.CRTextFileStructure

            RetValue = New PelmeRix.CRTextFiles.CRTextFileStructure()

            For Each TextObj In m_Fs

                'OK, now that we have a ref to the correct object, lets poulate it and add it!
                Dim curText As New PelmeRix.CRTextFiles.TextFileStructure

                curText.ActualColumnName = TextObj.ActualColumnName
                curText.AliasColumnName = TextObj.AliasColumnName
                curText.ColumnDecs = TextObj.ColumnDecs
                curText.ColumnSize = TextObj.ColumnSize
                curText.Datatype = TextObj.Datatype
                curText.IsKey = TextObj.IsKey

                RetValue.Add(curText)

            Next

            ' The schema and structure are released here, so a later RunConversion loads the
            ' schema again.
            CleanUpAll(False, "")

            Return RetValue

        End If

    End Function

#Region "SortorderReturn"

    Private Function GetElementsByReadOrder(ByVal ElementsCollection As Elements) As Elements

        Dim bNoLineNumbers As Boolean = True

        For Each curElement As Element In ElementsCollection
            If curElement.lineNumber <> 0 Then bNoLineNumbers = False
        Next

        If bNoLineNumbers Then

            Dim Ecollection As New Elements()

            For Each curElement As Element In ElementsCollection
                Ecollection.Add(curElement)
            Next

            Return Ecollection

        End If

        If Not bNoLineNumbers Then

            Dim Ecollection As New Elements()

            Dim byPos As New SortedList

            For Each curElement As Element In ElementsCollection
                ' Elements that share a position are kept together in the order they appear.
                If Not byPos.ContainsKey(curElement.position) Then byPos.Add(curElement.position, New ArrayList())
                CType(byPos(curElement.position), ArrayList).Add(curElement)
            Next

            Dim byPosOrdered As New ArrayList()

            For Each samePos As ArrayList In byPos.Values
                byPosOrdered.AddRange(samePos)
            Next

            'Now that we have a list of Elements with their
            'positions, then lets create a collection that
            'has the elements in order by line
            'so lets find out the total number of lines
            Dim totalLines As Integer = 0

            For Each curElement As Element In byPosOrdered
                If curElement.lineNumber > totalLines Then totalLines = curElement.lineNumber
            Next

            Dim curLine As Integer

            ' Only line numbers from 0 to the highest one are visited.
            For curLine = 0 To totalLines

                For Each curElement As Element In byPosOrdered
                    If curElement.lineNumber = curLine Then
                        Ecollection.Add(curElement)
                    End If
                Next

            Next

            Return Ecollection

        End If

    End Function

#End Region

#Region "Helper Method"

    '///<summary>
    '/// Method used to apply a data integrity check/clean scrub on the value that will be inserted into the
    '/// propery TextWriteRow column.
    '///</summary>
    Public Function ValidateValue(ByVal DataType As String, ByVal Value As String) As String

        ' CR and LF are removed so a value cannot break a row across lines in the output file.
        ' InStr returns a position, and any non-zero position counts as True.
        If InStr(Value, vbCr) Then
            Value = Value.Replace(vbCr, "")
        End If

        If InStr(Value, vbLf) Then
            Value = Value.Replace(vbLf, "")
        End If

        ' Numeric types turn a blank or non-numeric value into "0". DateTime turns an unparsable
        ' value into "". String values pass through unchanged apart from the line-break removal.
        ' Numeric and date values are returned as given, not reformatted.
        Select Case DataType

            Case "Long"
                If Value.Trim = "" Then
                    Return "0"
                End If

                If Not IsNumeric(Value) Then
                    Return "0"
                End If

                Return Value

            Case "String"
                Return Value

            Case "DateTime"
                If Not IsDate(Value) Then
                    Return ""
                End If

                Return Value

            Case "Decimal"
                If Value.Trim = "" Then
                    Return "0"
                End If
                If Not IsNumeric(Value) Then
                    Return "0"
                End If
                Return Value

            Case "Double"
                If Value.Trim = "" Then
                    Return "0"
                End If
                If Not IsNumeric(Value) Then
                    Return "0"
                End If
                Return Value

            Case "Integer"
                If Value.Trim = "" Then
                    Return "0"
                End If
                If Not IsNumeric(Value) Then
                    Return "0"
                End If
                Return Value

        End Select

    End Function

    ''' <summary>
    ''' Returns copies of the clear entries whose trigger equals segmentId exactly. An empty list
    ''' means nothing to clear. It returns Nothing when m_ClearFieldsArray is Nothing.
    ''' </summary>
    Private Function GetClearFieldsForThisSegment(ByVal segmentId As String) As ArrayList

        If Not m_ClearFieldsArray Is Nothing Then

            'OK, we have to return only those columns that need to get cleared
            Dim RetValue As New ArrayList
            Dim curStruct As ClearFieldsStruct


            For Each curitem As ClearFieldsStruct In m_ClearFieldsArray

                curStruct = CType(curitem, ClearFieldsStruct)

                If curStruct.SegmentTrigger = segmentId Then

                    Dim NewStruct As New ClearFieldsStruct

                    NewStruct.FieldName = curStruct.FieldName
                    NewStruct.dataType = curStruct.dataType
                    NewStruct.SegmentTrigger = curStruct.SegmentTrigger

                    RetValue.Add(NewStruct)

                End If

            Next

            Return RetValue

        End If

    End Function

    Private Sub ClearFieldsOnSegmentTrigger(ByVal segmentId As String, ByRef tr As CRTextRow)

        Dim RetValue As ArrayList
        RetValue = GetClearFieldsForThisSegment(segmentId)


        Dim curStruct As ClearFieldsStruct

        If Not RetValue Is Nothing Then

            For Each curStruct In RetValue

                If Not tr Is Nothing Then
                    ' Passing "" through ValidateValue gives the blank value for the column's
                    ' type. Long, Integer, Decimal and Double columns become "0". String and
                    ' DateTime columns become "".
                    tr.SetValue(curStruct.FieldName, ValidateValue(curStruct.dataType, ""))
                End If

            Next

        End If


    End Sub

#End Region

#End Region
End Class
