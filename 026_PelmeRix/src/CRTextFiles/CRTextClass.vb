' Reads and writes line-based text files whose columns are described by a CRTextFileStructure, in
' either delimited or fixed-width layout. A caller sets the path and options, then calls
' Initialize to open the file for reading, writing or appending. On read, GetNext (or
' GetDataTable, which loops over GetNext) turns each line into a CRTextRow through ParseLine and
' ConvertStringToValue. On write, Write and Insert turn a row into a line through BuildLine. The
' FileStream, StreamReader and StreamWriter fields keep the file open between calls until Cleanup
' closes them, and most failures come back as False or Nothing with the text left in LastError.
Option Explicit On 

Imports System
Imports System.Data
Imports System.IO


Namespace CRTextFiles
    ''' <summary>
    ''' Options such as layout, delimiter, wrapping and line ending are read afresh on every call,
    ''' so a change takes effect on the next line read or written, not from the start of the file.
    ''' </summary>
    <Serializable()> _
    Public Class CRTextClass

#Region "Class Declarations/Variables"

        ''' <summary>
        ''' Drives parsing, header building and DataTable column creation; Cleanup sets it to
        ''' Nothing, so it must be assigned again before the object is reused.
        ''' </summary>
        Dim fs As CRTextFileStructure = Nothing 'Should match MetaData.MetaDataStructure Table
        Private m_FilePath As String = ""
        ''''''''''''''''''''''''''''''''''''''''''''''
        Private m_FileTimeout As Integer
        ''' <summary>
        ''' Cleared at the start of GetNext, both Write overloads and WriteColumnHeaders, so it only
        ''' describes the most recent of those calls and any BuildLine or ParseLine step inside it.
        ''' </summary>
        Private m_LastError As String
        ''' <summary>
        ''' Opened by GetLockedFileHandle with FileShare.ReadWrite, then wrapped by stream_reader in
        ''' read mode or by stream_writer in write and append modes.
        ''' </summary>
        Private file_stream As FileStream = Nothing
        Private stream_reader As StreamReader = Nothing
        Private stream_writer As StreamWriter = Nothing
        ''' <summary>
        ''' Both constructors try to load code page 1252; Initialize applies that same default again
        ''' only when the property has been set to Nothing.
        ''' </summary>
        Private m_encoding As System.Text.Encoding
        ''''''''''''''''''''''''''''''''''''''''''''''
        Private m_delimiter As CRTextClass.DelimiterTypes
        ''' <summary>
        ''' Character code passed to Chr when TextDelimiter is Other; for example 59 gives ';' as
        ''' the field separator.
        ''' </summary>
        Private m_delimiterother As Integer
        ''' <summary>
        ''' Defaults to Delimited, the first enum member, when never set.
        ''' </summary>
        Private m_layout As CRTextClass.LayoutTypes
        ''' <summary>
        ''' Chooses the NewLine string set on the writer before every line written; the default is
        ''' CRLF because it is the first enum member.
        ''' </summary>
        Private m_EOFMarker As CRTextClass.EOFMarkers
        ''''''''''''''''''''''''''''''''''''''''''''''
        Private m_SkipFirstRecord As Boolean
        Private m_StringsWrappedIn As Boolean
        ''' <summary>
        ''' Character code passed to Chr both when wrapping string values in BuildLine and when
        ''' unwrapping fields in ParseLine.
        ''' </summary>
        Private m_StringsWrappedInChar As Integer
        ''' <summary>
        ''' Counts lines written since the last flush; Initialize and WriteColumnHeaders reset it to
        ''' 0, and the Write overloads flush once it passes 100.
        ''' </summary>
        Private m_FlushCounter As Integer = 0
        ''' <summary>
        ''' True until the first GetNext call has done header-row or first-record skipping;
        ''' Initialize sets it back to True, so skipping happens once per opened file.
        ''' </summary>
        Private m_FirstRowFlag As Boolean = True
        Private m_SkipBlankRows As Boolean = False
        ''' <summary>
        ''' Number of raw lines discarded before the first record; when greater than 0, it also uses
        ''' up the first-row flag, so FirstRecordIsHeadings then has no effect.
        ''' </summary>
        Private m_SkipHeaderRows As Integer = 0
        ''''''''''''''''''''''''''''''''''''''''''''''
        Public Enum InitTypes
            InitForFileRead
            InitForFileWrite
            AppendMode
            ''' <summary>
            ''' Shares the value of InitForFileRead, so Initialize treats it as an ordinary read.
            ''' </summary>
            [ReadOnly] = InitForFileRead
        End Enum

        Public Enum LayoutTypes
            Delimited
            FixedWidth
        End Enum

        ''' <summary>
        ''' The default value of an unset field is Tab, the first member, so a file is tab-separated
        ''' unless another delimiter is chosen.
        ''' </summary>
        Public Enum DelimiterTypes
            Tab
            Space
            Comma
            Other
        End Enum

        ''' <summary>
        ''' Unset marker means CRLF, written as CR LF; UNIX writes LF only.
        ''' </summary>
        Public Enum EOFMarkers
            CRLF
            UNIX
        End Enum

#End Region

#Region "Initialization"

        ''' <summary>
        ''' Leaves FilePath empty and FileStructure Nothing, so both must be set through properties
        ''' before Initialize and GetNext. A failure to load the code page is swallowed, and the
        ''' encoding stays Nothing until Initialize tries again.
        ''' </summary>
        Public Sub New()
            Try
                m_encoding = System.Text.Encoding.GetEncoding(1252)
            Catch Ex As Exception
            End Try
        End Sub

        Public Sub New(ByVal FilePath As String, ByVal iFs As CRTextFileStructure)
            fs = iFs
            m_FilePath = FilePath
            ' This value does not last, because Initialize sets the flag back to True before any
            ' read.
            m_FirstRowFlag = False
            Try
                m_encoding = System.Text.Encoding.GetEncoding(1252)
            Catch Ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Opens the file in one of three modes and returns True on success. Read needs an existing
        ''' file. Write deletes any existing file and creates a new one, so earlier content is lost.
        ''' Append opens or creates the file and positions at its end. On failure the result is
        ''' False and LastError holds the reason. The flush counter is reset in every case.
        ''' </summary>
        Public Overridable Function Initialize(ByVal InitType As InitTypes) As Boolean

            Dim result As Boolean = True
            m_FirstRowFlag = True

            If InitType = CRTextClass.InitTypes.InitForFileRead Then
                If IO.File.Exists(m_FilePath) Then
                    ' Blocks for up to roughly FileTimeout seconds while the file cannot be
                    ' opened, for example because another process has it locked.
                    If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                        Try
                            If m_encoding Is Nothing Then
                                m_encoding = System.Text.Encoding.GetEncoding(1252)
                            End If
                        Catch Ex As Exception
                        End Try
                        ' The reader is what GetNext uses; without a successful read Initialize it
                        ' stays Nothing, and GetNext returns Nothing.
                        stream_reader = New StreamReader(file_stream, m_encoding)
                    Else
                        CleanupFileStream(file_stream)
                        m_LastError = "Unable to get read access to file"
                        result = False
                    End If
                Else
                    m_LastError = "File does not exist"
                    result = False
                End If
            End If

            If InitType = CRTextClass.InitTypes.InitForFileWrite Then
                If IO.File.Exists(m_FilePath) Then
                    Try
                        ' A delete that fails (for example, the file is in use) ends Initialize at
                        ' once, with the exception message in LastError.
                        File.Delete(m_FilePath)
                    Catch Ex As Exception
                        m_LastError = Ex.Message
                        result = False
                        Return result
                    End Try
                End If

                ' CreateNew fails if the file exists, which is why the delete above must run
                ' first.
                If GetLockedFileHandle(FileMode.CreateNew, FileAccess.ReadWrite) Then
                    Try
                        If m_encoding Is Nothing Then
                            m_encoding = System.Text.Encoding.GetEncoding(1252)
                        End If
                    Catch Ex As Exception
                    End Try
                    stream_writer = New StreamWriter(file_stream, m_encoding)
                    ' Moves the underlying stream to offset 0; the file was just created, so it is
                    ' empty at this point.
                    stream_writer.BaseStream.Seek(0, SeekOrigin.Begin)
                Else
                    CleanupFileStream(file_stream)
                    m_LastError = "Unable to get write access to file, is it locked?"
                    result = False
                End If
            End If

            If InitType = CRTextClass.InitTypes.AppendMode Then
                ' OpenOrCreate means append mode does not need the file to exist; a missing file
                ' is created empty.
                If GetLockedFileHandle(FileMode.OpenOrCreate, FileAccess.ReadWrite) Then
                    Try
                        If m_encoding Is Nothing Then
                            m_encoding = System.Text.Encoding.GetEncoding(1252)
                        End If
                    Catch Ex As Exception
                    End Try
                    ' Seeking before the writer is created makes every written line follow the
                    ' existing content.
                    file_stream.Seek(0, SeekOrigin.End)
                    stream_writer = New StreamWriter(file_stream, m_encoding)
                Else
                    CleanupFileStream(file_stream)
                    m_LastError = "Unable to get write access to file, is it locked?"
                    result = False
                End If
            End If

            ' Ensures the first 100 writes after opening do not trigger a periodic flush, whatever
            ' count a previous file left behind.
            m_FlushCounter = 0

            Return result

        End Function

        ''' <summary>
        ''' Same result and LastError behaviour as Write(CRTextRow).
        ''' </summary>
        Public Function Insert(ByVal Value As CRTextRow) As Boolean
            Return Write(Value)
        End Function

        ''' <summary>
        ''' Builds a readable error text: the message, then the inner exception's message in
        ''' brackets on a new line, then a blank line and the stack trace. A Nothing exception gives
        ''' an empty string. Example: message "Bad data" with inner "Overflow" gives "Bad data",
        ''' CRLF, " [Overflow]", and then the trace.
        ''' </summary>
        Public Shared Function ParseException(ByVal Ex As System.Exception) As String

            Dim Temp As String
            Dim sCrLf As String = vbCrLf
            Temp = ""

            If Not (Ex Is Nothing) Then
                If Not (Ex.Message Is Nothing) Then
                    Temp = Ex.Message
                End If
                If Not (Ex.InnerException Is Nothing) Then
                    Temp = Temp & sCrLf & " [" & Ex.InnerException.Message & "]"
                End If
                If Not (Ex.StackTrace Is Nothing) Then
                    Temp = Temp & sCrLf & sCrLf & Ex.StackTrace
                End If
            End If

            Return Temp

        End Function

        ''' <summary>
        ''' Pushes buffered writer output to the file; returns False when no writer is open or the
        ''' flush throws.
        ''' </summary>
        Public Function ManualFlush() As Boolean

            Dim result As Boolean = True

            If Not stream_writer Is Nothing Then
                Try
                    stream_writer.Flush()
                Catch Ex As Exception
                    result = False
                Finally
                End Try
            Else
                result = False
            End If

            Return result

        End Function

        ''' <summary>
        ''' Closes the reader first, then flushes and closes the writer, then closes the raw file
        ''' stream. All three fields are set to Nothing, and so is the file structure, so the object
        ''' needs a new FileStructure and Initialize before it can be used again.
        ''' </summary>
        Public Sub Cleanup()

            fs = Nothing

            If Not stream_reader Is Nothing Then
                stream_reader.Close()
                stream_reader = Nothing
            End If
            If Not stream_writer Is Nothing Then
                ManualFlush()
                stream_writer.Close()
                stream_writer = Nothing
            End If
            If Not file_stream Is Nothing Then
                ManualFlush()
                file_stream.Close()
                file_stream = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Closes the given stream when it is not Nothing. Because the parameter is ByVal, the
        ''' Nothing assignment affects only the local name, not the caller's variable.
        ''' </summary>
        Private Sub CleanupFileStream(ByVal fs As FileStream)

            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If

        End Sub

#End Region

#Region "Properties"
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property FilePath() As String
            Get
                Return m_FilePath
            End Get
            Set(ByVal Value As String)
                m_FilePath = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property FileTimeout() As Integer
            Get
                ' Read by GetLockedFileHandle as a retry limit in seconds; the default 0 allows
                ' one attempt and one one-second wait before giving up.
                Return m_FileTimeout
            End Get
            Set(ByVal Value As Integer)
                m_FileTimeout = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property TextEncoding() As System.Text.Encoding
            Get
                Return m_encoding
            End Get
            Set(ByVal Value As System.Text.Encoding)
                m_encoding = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property TextDelimiter() As CRTextClass.DelimiterTypes
            Get
                Return m_delimiter
            End Get
            Set(ByVal Value As CRTextClass.DelimiterTypes)
                m_delimiter = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property TextDelimiterOther() As Integer
            Get
                Return m_delimiterother
            End Get
            Set(ByVal Value As Integer)
                ' Used only when TextDelimiter is Other; the value is a character code given to
                ' Chr.
                m_delimiterother = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property TextLayout() As CRTextClass.LayoutTypes
            Get
                Return m_layout
            End Get
            Set(ByVal Value As CRTextClass.LayoutTypes)
                m_layout = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property EOFMarker() As CRTextClass.EOFMarkers
            Get
                Return m_EOFMarker
            End Get
            Set(ByVal Value As CRTextClass.EOFMarkers)
                m_EOFMarker = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property FirstRecordIsHeadings() As Boolean
            Get
                ' When True, the first data line read after Initialize is discarded, unless
                ' SkipHeaderRows has already used up the first-row flag.
                Return m_SkipFirstRecord
            End Get
            Set(ByVal Value As Boolean)
                m_SkipFirstRecord = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property StringsWrappedIn() As Boolean
            Get
                Return m_StringsWrappedIn
            End Get
            Set(ByVal Value As Boolean)
                m_StringsWrappedIn = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property StringsWrappedInChar() As Integer
            Get
                Return m_StringsWrappedInChar
            End Get
            Set(ByVal Value As Integer)
                ' Only takes effect when StringsWrappedIn is True.
                m_StringsWrappedInChar = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property SkipBlankRows() As Boolean
            Get
                Return m_SkipBlankRows
            End Get
            Set(ByVal Value As Boolean)
                m_SkipBlankRows = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property SkipHeaderRows() As Integer
            Get
                Return m_SkipHeaderRows
            End Get
            Set(ByVal Value As Integer)
                ' Takes effect only on the first GetNext after Initialize; if the file has fewer
                ' lines than this, reading stops quietly at end of file.
                m_SkipHeaderRows = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property LastError() As String
            Get
                ' Holds either an error or, after a fixed-width write that truncated a value, a
                ' warning; a True result from Write can still leave a warning here.
                Return m_LastError
            End Get
            Set(ByVal Value As String)
                m_LastError = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Property FileStructure() As CRTextFileStructure
            Get
                Return fs
            End Get
            Set(ByVal Value As CRTextFileStructure)
                fs = Value
            End Set
        End Property
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

#End Region

#Region "General Calls"

        ''' <summary>
        ''' The new row is built from the current FileStructure, so its columns match what BuildLine
        ''' and Write expect.
        ''' </summary>
        Public Function GetNewRow() As CRTextRow
            Return New CRTextRow(fs)
        End Function

        ''' <summary>
        ''' Returns the next record as a CRTextRow, or Nothing at end of file, when nothing is open,
        ''' or on a parse error. LastError is cleared on entry, so a caller can tell end of file
        ''' (empty LastError) from an error (non-empty). Skipping is applied in this order: header
        ''' rows once, then blank lines, then the first record.
        ''' </summary>
        Public Function GetNext() As CRTextRow

            Dim recBuffer As String
            Dim Tr As CRTextRow
            Dim Ex As LogMessageEx = Nothing
            m_LastError = ""
            Dim i As Integer

            ' Runs only on the first call after Initialize; each skipped line is read only while
            ' Peek shows more input, so a short file is not an error.
            If m_FirstRowFlag AndAlso m_SkipHeaderRows > 0 Then
                m_FirstRowFlag = False
                If Not stream_reader Is Nothing Then
                    For i = 1 To m_SkipHeaderRows
                        If stream_reader.Peek > -1 Then
                            recBuffer = stream_reader.ReadLine
                        End If
                    Next
                End If
            End If

            recBuffer = ""
            Tr = Nothing

            Try
                If Not stream_reader Is Nothing Then
                    If stream_reader.Peek > -1 Then
                        ' With SkipBlankRows, empty lines are read past until a non-empty one
                        ' appears; if only empty lines remain, Nothing is returned as end of file.
                        If m_SkipBlankRows Then
                            recBuffer = ""
                            Do While recBuffer = ""
                                If stream_reader.Peek > -1 Then
                                    recBuffer = stream_reader.ReadLine
                                Else
                                    Ex = Nothing
                                    Return Tr
                                End If
                                ' ReadLine returns Nothing at end of stream; turning that into ""
                                ' keeps the loop condition well defined.
                                If recBuffer Is Nothing Then
                                    recBuffer = ""
                                End If
                            Loop
                        Else
                            recBuffer = stream_reader.ReadLine
                        End If
                        ' OMITS THE FIRST RECORD HERE IF SO DESIRED
                        If m_SkipFirstRecord AndAlso m_FirstRowFlag Then
                            ' Clearing the flag here means only the very first record is ever
                            ' dropped. The line already read is replaced by the next raw line, and
                            ' if there is none, Nothing is returned.
                            m_FirstRowFlag = False
                            If stream_reader.Peek > -1 Then  ' SKIPS THE FIRST RECORD IN THE FILE
                                recBuffer = stream_reader.ReadLine
                            Else
                                Return Tr
                            End If
                        End If
                        'TO HERE ----------------------------------------------------------------
                        Tr = ParseLine(fs, recBuffer)
                    Else
                        'End of file has been reached
                        Tr = Nothing
                    End If
                End If

            Catch e As Exception
                ' Any exception from reading or parsing becomes a formatted LastError and a
                ' Nothing result, the same result as end of file.
                Ex = New LogMessageEx("Error", ParseException(e), "Error in CRTextClass.Read", "")
                m_LastError = Ex.BuildMessage
                Tr = Nothing
            Finally
                If Not Ex Is Nothing Then
                    Ex = Nothing
                End If
            End Try

            Return Tr

        End Function

        ''' <summary>
        ''' Builds one header line from the AliasColumnName of each structure column, using the same
        ''' delimiter or fixed widths that BuildLine uses for data. Errors are caught here, leaving
        ''' LastError set and returning whatever text was built before the error.
        ''' </summary>
        Public Function BuildColumnHeaderLine() As String
            'NOTE: This function throws execptions to the calling application

            Dim result As String = ""
            Dim cnt As Integer
            Dim Del As String = ""
            Dim ColName As String
            Dim col As TextFileStructure

            Try
                ' An unset delimiter falls to Tab because that is the enum's zero value.
                Select Case m_delimiter
                    Case CRTextClass.DelimiterTypes.Comma
                        Del = ","
                    Case CRTextClass.DelimiterTypes.Space
                        Del = " "
                    Case CRTextClass.DelimiterTypes.Tab
                        Del = vbTab
                    Case CRTextClass.DelimiterTypes.Other
                        Del = Chr(m_delimiterother)
                End Select

                result = ""
                ' Names are joined with the delimiter between them and none at either end; for
                ' example, columns Id and Name with Comma give "Id,Name".
                If m_layout = CRTextClass.LayoutTypes.Delimited Then
                    If Not fs Is Nothing Then
                        cnt = 0
                        For Each col In fs
                            If cnt > 0 Then result = result & Del
                            result = result & col.AliasColumnName.Trim
                            cnt += 1
                        Next
                    End If
                End If

                If m_layout = CRTextClass.LayoutTypes.FixedWidth Then
                    If Not fs Is Nothing Then
                        For Each col In fs
                            ' Each name is cut or right-padded to the column width; for example,
                            ' "Description" in width 4 becomes "Desc", and "Name" in width 6
                            ' becomes "Name  ".
                            If col.AliasColumnName.Trim.Length > col.ColumnSize Then
                                ColName = col.AliasColumnName.Trim.Substring(0, col.ColumnSize)
                            Else
                                ColName = col.AliasColumnName.Trim.PadRight(col.ColumnSize)
                            End If
                            result = result & ColName
                        Next
                    End If
                End If

            Catch Ex As Exception
                m_LastError = Ex.Message
            Finally
                col = Nothing
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Writes the header line and flushes at once, so the header reaches the file even if later
        ''' data writes fail. Returns False with LastError set when the built line is empty, no
        ''' writer is open, or writing throws.
        ''' </summary>
        Public Function WriteColumnHeaders() As Boolean

            Dim tmp As String
            Dim result As Boolean = True
            Dim ExLog As LogMessageEx = Nothing
            m_LastError = ""
            tmp = ""

            Try
                tmp = BuildColumnHeaderLine()
                ' An empty header line (no structure, or no columns) is treated as a failure
                ' rather than writing a blank line.
                If Not tmp = "" Then

                    If stream_writer Is Nothing Then
                        result = False
                        m_LastError = "No file is open for writing"
                        ' Jumps past the rest of the method straight to the return, keeping result
                        ' False and the LastError just set.
                        GoTo Exit_Label
                    End If

                    ' The line ending is set on each call because EOFMarker may have changed since
                    ' the last write.
                    If m_EOFMarker = CRTextClass.EOFMarkers.CRLF Then
                        stream_writer.NewLine = vbCrLf
                    Else
                        stream_writer.NewLine = vbLf
                    End If

                    stream_writer.WriteLine(tmp)
                    stream_writer.Flush()
                    ' Resetting the counter after this explicit flush restarts the periodic-flush
                    ' spacing used by Write.
                    m_FlushCounter = 0
                Else
                    result = False
                    m_LastError = "BuildColumnHeaderLine returned an empty string"
                End If

            Catch Ex As Exception
                ExLog = New LogMessageEx("Error", ParseException(Ex), "Error in CRTextClass.WriteColumnHeaders", "")
                m_LastError = ExLog.BuildMessage
                result = False
            Finally
                If Not ExLog Is Nothing Then
                    ExLog = Nothing
                End If
            End Try

Exit_Label:
            Return result
        End Function

#End Region

#Region "DataSet/DataTable Stuff"

        ''' <summary>
        ''' Reads the remaining records without wrapping string values.
        ''' </summary>
        Public Function GetDataTable() As DataTable
            Return GetDataTable(False)
        End Function

        ''' <summary>
        ''' Reads every remaining record through GetNext into a new DataTable whose column names are
        ''' the upper-cased aliases. Reading starts at the reader's current position, so rows
        ''' already returned by GetNext are not included. Returns Nothing if FileStructure is
        ''' Nothing or if any step throws. A parse error also ends the loop, because GetNext then
        ''' returns Nothing.
        ''' </summary>
        Public Function GetDataTable(ByVal WrapData As Boolean) As DataTable

            Dim dt As DataTable = Nothing
            Dim dr As DataRow
            Dim dc As DataColumn
            Dim col As TextFileStructure

            Try

                If Not fs Is Nothing Then
                    dt = New DataTable

                    For Each col In fs
                        dc = New DataColumn(col.AliasColumnName.ToUpper)
                        ' The column type comes from the structure's Datatype name, so a value
                        ' that cannot be stored in that type throws and the whole table is
                        ' discarded.
                        dc.DataType = GetDataGridType(col.Datatype)
                        dt.Columns.Add(dc)
                    Next

                    ' A dummy non-Nothing row is used only so the loop body runs at least once; it
                    ' is replaced by the first GetNext result.
                    Dim Tmp As CRTextRow = New CRTextRow(Nothing)
                    Do While Not Tmp Is Nothing
                        Tmp = GetNext()
                        If Not Tmp Is Nothing Then          ' not end of the table
                            dr = dt.NewRow
                            For Each col In fs
                                ' With WrapData, string columns (matched without regard to case)
                                ' are surrounded with asterisks; for example, "abc" is stored as
                                ' "*abc*".
                                If WrapData And col.Datatype.ToUpper = "STRING" Then
                                    dr.Item(col.AliasColumnName.ToUpper) = "*" + Tmp.Column(col.AliasColumnName) + "*"
                                Else
                                    dr.Item(col.AliasColumnName.ToUpper) = Tmp.Column(col.AliasColumnName)
                                End If
                            Next
                            dt.Rows.Add(dr)
                        End If
                    Loop

                End If

            Catch Ex As Exception
                m_LastError = Ex.Message
                ' Any failure returns Nothing rather than a partly filled table, and LastError
                ' holds only the bare exception message.
                dt = Nothing
            Finally
                dr = Nothing
                dc = Nothing
                col = Nothing
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Maps a structure Datatype name to the .NET type of a DataTable column. Matching is
        ''' case-sensitive, so "string" or "INTEGER" falls to Case Else and becomes String. Date and
        ''' DateTime are kept as String, so they are never parsed as dates.
        ''' </summary>
        Private Function GetDataGridType(ByVal s As String) As System.Type

            Select Case s
                Case "BigInt"
                    GetDataGridType = GetType(System.Int64)
                Case "Long"
                    GetDataGridType = GetType(System.Int64)
                Case "Boolean"
                    GetDataGridType = GetType(System.Boolean)
                Case "Char"
                    GetDataGridType = GetType(System.String)
                Case "String"
                    GetDataGridType = GetType(System.String)
                Case "DateTime"
                    GetDataGridType = GetType(System.String)
                Case "Date"
                    GetDataGridType = GetType(System.String)
                Case "Decimal"
                    GetDataGridType = GetType(System.Decimal)
                Case "Double"
                    GetDataGridType = GetType(System.Double)
                Case "Integer"
                    GetDataGridType = GetType(System.Int32)
                Case "Number"
                    GetDataGridType = GetType(System.Int32)
                Case "SmallInt"
                    GetDataGridType = GetType(System.Int16)
                Case "Varchar"
                    GetDataGridType = GetType(System.String)
                Case Else
                    GetDataGridType = GetType(System.String)
            End Select

        End Function

#End Region

#Region "Insert/Update/Select Calls"

        ''' <summary>
        ''' Writes the text as one line with no formatting or delimiter handling; returns False with
        ''' LastError set when no writer is open or the write throws.
        ''' </summary>
        Public Function Write(ByVal line As String) As Boolean

            Dim recBuffer As String
            Dim result As Boolean = True
            Dim ExLog As LogMessageEx = Nothing
            m_LastError = ""
            recBuffer = ""

            Try

                recBuffer = line

                If Not stream_writer Is Nothing Then
                    If m_EOFMarker = CRTextClass.EOFMarkers.CRLF Then
                        stream_writer.NewLine = vbCrLf
                    Else
                        stream_writer.NewLine = vbLf
                    End If
                    stream_writer.WriteLine(recBuffer)
                    ' The buffer is flushed only once the counter is above 100 before increment.
                    ' After opening, the first flush happens on the 102nd line; after that the
                    ' counter restarts at 1, so later flushes come every 101 lines. Lines written
                    ' since the last flush stay buffered until ManualFlush or Cleanup.
                    If m_FlushCounter > 100 Then
                        stream_writer.Flush()
                        m_FlushCounter = 0
                    End If
                    m_FlushCounter += 1
                Else
                    result = False
                    m_LastError = "No file is open for writing"
                End If

            Catch Ex As Exception
                ExLog = New LogMessageEx("Error", ParseException(Ex), "Error in CRTextClass.Write", "")
                m_LastError = ExLog.BuildMessage
                result = False
            Finally
                If Not ExLog Is Nothing Then
                    ExLog = Nothing
                End If
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Formats the row through BuildLine and writes it with the same line-ending and
        ''' periodic-flush rules as Write(String). An empty built line returns False without writing
        ''' anything.
        ''' </summary>
        Public Function Write(ByVal Tr As CRTextRow) As Boolean

            Dim recBuffer As String
            Dim result As Boolean = True
            Dim ExLog As LogMessageEx = Nothing
            m_LastError = ""
            recBuffer = ""

            Try

                ' LastError was cleared above, so a truncation warning that BuildLine sets here
                ' stays visible to the caller even when the write succeeds.
                recBuffer = BuildLine(Tr)

                If Not (recBuffer = "") Then

                    If Not stream_writer Is Nothing Then
                        If m_EOFMarker = CRTextClass.EOFMarkers.CRLF Then
                            stream_writer.NewLine = vbCrLf
                        Else
                            stream_writer.NewLine = vbLf
                        End If
                        stream_writer.WriteLine(recBuffer)
                        If m_FlushCounter > 100 Then
                            stream_writer.Flush()
                            m_FlushCounter = 0
                        End If
                        m_FlushCounter += 1
                    Else
                        result = False
                        m_LastError = "No file is open for writing"
                    End If

                Else
                    ' An empty line can come from a BuildLine error (LastError then holds it) or
                    ' from a row with no columns (LastError stays empty).
                    result = False
                End If

            Catch Ex As Exception
                ExLog = New LogMessageEx("Error", ParseException(Ex), "Error in CRTextClass.Write", "")
                m_LastError = ExLog.BuildMessage
                result = False
            Finally
                If Not ExLog Is Nothing Then
                    ExLog = Nothing
                End If
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Tries to open FilePath with the given mode and access, retrying once a second until it
        ''' succeeds or the wait count passes FileTimeout. With FileTimeout 3, the failures bring
        ''' the count to 1, 2, 3 and then 4, which passes 3, so there are four attempts and about
        ''' four seconds of sleeping. Returns True only when file_stream ends up open.
        ''' </summary>
        Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

            Dim result As Boolean = True
            Dim success As Boolean = False
            Dim secWait As Integer = 0

            Do While result

                Try
                    ' FileShare.ReadWrite lets other processes keep reading and writing the same
                    ' file while it is open here.
                    file_stream = _
                       New FileStream(m_FilePath, fm, _
                       fa, FileShare.ReadWrite)
                    success = True
                    result = False
                Catch Ex As Exception
                    file_stream = Nothing
                    result = True
                Finally
                    If Not success Then
                        secWait += 1
                        ' The sleep also follows the last failed attempt, so a failure always
                        ' costs at least one second.
                        System.Threading.Thread.Sleep(1000)
                        If secWait > m_FileTimeout Then result = False
                    Else
                        result = False
                    End If
                End Try

            Loop

            ' Guards the result against a stream that is still Nothing, so callers can rely on
            ' True meaning file_stream is usable.
            If file_stream Is Nothing Then success = False

            Return success

        End Function

#End Region

#Region "ASCII File Related Calls"

        ''' <summary>
        ''' Turns one row into a line of text. In delimited mode, values are joined with the
        ''' delimiter, and string columns are optionally wrapped. In fixed-width mode, each value is
        ''' cut or padded to its column size. Exceptions are caught here, so the result is then ""
        ''' with the formatted error in LastError.
        ''' </summary>
        Public Function BuildLine(ByVal Tr As CRTextRow) As String
            'NOTE: This function throws execptions to the calling application
            Dim cParse As Char

            Dim strValue As String
            Dim Value As Object
            Dim ExLog As LogMessageEx = Nothing
            Dim m As String

            BuildLine = ""
            Try

                ' Uses the same delimiter choice as ParseLine, so a file written here can be read
                ' back with the same settings.
                Select Case m_delimiter
                    Case CRTextClass.DelimiterTypes.Comma
                        cParse = ","c
                    Case CRTextClass.DelimiterTypes.Space
                        cParse = " "c
                    Case CRTextClass.DelimiterTypes.Tab
                        cParse = CChar(vbTab)
                    Case CRTextClass.DelimiterTypes.Other
                        cParse = Chr(m_delimiterother)
                End Select

                If m_layout = CRTextClass.LayoutTypes.Delimited Then
                    BuildLine = ""
                    Dim i As Integer = 0
                    For Each col As CRTextColumn In Tr
                        If i > 0 Then
                            BuildLine = BuildLine & cParse
                        End If

                        Value = col.GetValue
                        ' A Nothing value is written as the column's default, converted with CStr.
                        If Not Value Is Nothing Then
                            strValue = Tr.ConvertValueToString(Value, col.ColumnDef)
                        Else
                            strValue = CStr(col.GetDefault)
                        End If
                        ' Wrapping is decided from the type of the column's default, not the
                        ' value's type; for example, with a double quote as the wrap character,
                        ' the string abc becomes "abc". Values are not scanned for the delimiter
                        ' or the wrap character.
                        If TypeOf col.GetDefault Is String Then
                            If m_StringsWrappedIn Then
                                strValue = Chr(m_StringsWrappedInChar) & strValue & Chr(m_StringsWrappedInChar)
                            End If
                        End If
                        BuildLine = BuildLine & strValue
                        i += 1
                    Next
                End If

                If m_layout = CRTextClass.LayoutTypes.FixedWidth Then
                    BuildLine = ""
                    For Each col As CRTextColumn In Tr
                        If Not col.GetValue Is Nothing Then
                            strValue = Tr.ConvertValueToString(col.GetValue, col.ColumnDef)
                        Else
                            strValue = CStr(col.GetDefault)
                        End If

                        ' Over-long values are cut to the column size, and a warning naming the
                        ' column and both texts goes into LastError, but the line is still
                        ' produced.
                        If strValue.Length > col.ColumnDef.ColumnSize Then
                            Dim sStrValue As String = strValue
                            strValue = strValue.Substring(0, col.ColumnDef.ColumnSize)
                            Try
                                m = ""
                                m = "WARNING: "
                                m = m & "Column " & col.ColumnDef.AliasColumnName & " trimmed to "
                                m = m & CStr(col.ColumnDef.ColumnSize) & vbCrLf
                                m = m & " - the columns size definition is too small in ColumnLayout " & vbCrLf
                                m = m & """" & sStrValue & """"
                                m = m & " trimmed to "
                                m = m & """" & strValue & """"
                            Catch Ex As Exception
                                m = ""
                                m = "WARNING: "
                                m = m & "Column data trimmed"
                                m = m & " - the columns size definition is too small in ColumnLayout " & vbCrLf
                                m = m & """" & sStrValue & """"
                                m = m & " trimmed to "
                                m = m & """" & strValue & """"
                            End Try
                            ' Only the warning from the last truncated column in the row is kept,
                            ' because each one overwrites the previous.
                            m_LastError = m
                        End If
                        ' Strings and Booleans are left-aligned and everything else right-aligned;
                        ' for example, 42 in width 5 becomes "   42", and "ab" becomes "ab   ".
                        If (TypeOf col.GetDefault Is String Or TypeOf col.GetDefault Is Boolean) Then
                            strValue = strValue.PadRight(col.ColumnDef.ColumnSize)
                        Else
                            strValue = strValue.PadLeft(col.ColumnDef.ColumnSize)
                        End If

                        BuildLine = BuildLine & strValue

                    Next
                End If

            Catch Ex As Exception
                ExLog = New LogMessageEx("Error", ParseException(Ex), "Error in CRTextClass.BuildLine", "")
                m_LastError = ExLog.BuildMessage
                BuildLine = ""
            Finally
                If Not ExLog Is Nothing Then
                    ExLog = Nothing
                End If
            End Try

            Return BuildLine
        End Function

        ''' <summary>
        ''' Splits one line into field strings by delimiter or by fixed positions. It then builds a
        ''' new CRTextRow from the structure and fills each column, in order, with
        ''' ConvertStringToValue of the matching field. If a delimited line has fewer fields than
        ''' the structure has columns, the index goes out of range and the result is Nothing with
        ''' LastError set. Extra fields are ignored.
        ''' </summary>
        Private Function ParseLine(ByVal Fs As CRTextFileStructure, ByVal recBuffer As String) As CRTextRow
            'This function parses the record buffer into record fields
            'based on their file position (start,length) and returns the record

            Dim Parse() As String = Nothing
            Dim p As Integer, p2 As Integer
            Dim cParse As Char

            Dim ExLog As LogMessageEx = Nothing

            Try

                Select Case m_delimiter
                    Case CRTextClass.DelimiterTypes.Comma
                        cParse = ","c
                    Case CRTextClass.DelimiterTypes.Space
                        cParse = " "c
                    Case CRTextClass.DelimiterTypes.Tab
                        cParse = CChar(vbTab)
                    Case CRTextClass.DelimiterTypes.Other
                        cParse = Chr(m_delimiterother)
                End Select

                If m_layout = CRTextClass.LayoutTypes.Delimited Then
                    Dim tmpBuffer As String = recBuffer
                    If m_StringsWrappedIn Then
                        ' Delimiters inside wrapped text are first swapped for a placeholder
                        ' token, so Split only cuts at real separators. For example, a,"x,y",b
                        ' splits into a, "x,y" and b instead of four pieces.
                        tmpBuffer = SetDelimiterPlaceholders(cParse, Chr(m_StringsWrappedInChar), tmpBuffer)
                        Parse = tmpBuffer.Split(cParse)
                        p = 0
                        For p = 0 To Parse.GetUpperBound(0)
                            ' Restores the protected delimiters in each field before the wrapping
                            ' character is removed.
                            Parse(p) = GetDelimiterPlaceHolders(CStr(cParse), Parse(p))
                            If Not Parse(p) = "" Then
                                If Parse(p).Chars(0) = Chr(m_StringsWrappedInChar) Then

                                    ' A field of exactly two double-quote characters becomes
                                    ' empty. Otherwise a field starting with the wrap character
                                    ' loses its first and last characters. A one-character field
                                    ' makes Substring throw, and the field is then left unchanged.
                                    If Parse(p) = """""" Then
                                        Parse(p) = ""
                                    Else
                                        Try
                                            'Strip off beginning and ending " char
                                            Parse(p) = Parse(p).Substring(1, Len(Parse(p)) - 2)
                                        Catch Ex As Exception
                                        End Try
                                    End If

                                End If
                            End If
                        Next
                    Else
                        ' Without wrapping, every delimiter splits, including any inside quoted
                        ' text.
                        Parse = tmpBuffer.Split(cParse)
                    End If
                End If

                If m_layout = CRTextClass.LayoutTypes.FixedWidth Then
                    ' If there is only 1 column in the structure, then there is nothing to parse

                    Try
                        ' Sized to one slot per structure column; if sizing throws, a two-slot
                        ' array is used instead.
                        ReDim Parse(0 To Fs.StructureItemCount - 1)
                    Catch we As Exception
                        ReDim Parse(0 To 1)
                    End Try

                    ' With one column (or none), the whole line is its only field, and no width is
                    ' applied.
                    If Fs.StructureItemCount <= 1 Then
                        Parse(0) = recBuffer
                    Else
                        p2 = 0
                        p = 0
                        ' Fields are cut at running offsets. With sizes 3 and 5 and the line
                        ' "abcde", the first field is "abc" and the second is only "de" because
                        ' the line is short. Any column starting beyond the end gets "".
                        For Each col As TextFileStructure In Fs
                            'the file may contain data that is shorter/longer than the file structure definition.
                            If p >= recBuffer.Length Then
                                Parse(p2) = ""
                            ElseIf p + col.ColumnSize > recBuffer.Length Then
                                Parse(p2) = recBuffer.Substring(p)
                            Else
                                Parse(p2) = recBuffer.Substring(p, col.ColumnSize)
                            End If
                            p += col.ColumnSize
                            p2 += 1
                        Next
                    End If
                End If

                ParseLine = New CRTextRow(Fs)

                p2 = 0
                For Each col As CRTextColumn In ParseLine
                    ' Fields are matched to columns by position, so the structure order must match
                    ' the order of fields in the file.
                    col.Value = ConvertStringToValue(Parse(p2), col.ColumnDef)
                    p2 = p2 + 1
                Next

            Catch Ex As Exception
                ExLog = New LogMessageEx("Error", ParseException(Ex), "Error in CRTextClass.ParseLine", "")
                m_LastError = ExLog.BuildMessage
                ParseLine = Nothing
            Finally
                If Not ExLog Is Nothing Then
                    ExLog = Nothing
                End If
            End Try

        End Function

        ''' <summary>
        ''' Copies the record, replacing each delimiter that falls after an odd number of enclosing
        ''' characters with a placeholder token. Counting runs left to right over the whole record,
        ''' so in a,"x,y",b only the middle comma is replaced. An empty or Nothing record is
        ''' returned unchanged, and any error returns the original record.
        ''' </summary>
        Private Function SetDelimiterPlaceholders(ByVal Del As Char, ByVal EnclosedByChar As Char, ByVal TheRecord As String) As String
            Dim p As Long
            Dim numEnclChar As Long
            Dim result As String

            Try

                result = TheRecord

                'This function finds delimiter chars found between
                'supposed doublequote based text fields/strings.
                'It is offten the case that a text file will have been
                'edited/created/saved with an EXCEL or similar
                'spreadsheet application which forces an entire column
                'to be encapsulated in (Chr(34)).

                If TheRecord Is Nothing OrElse TheRecord.Length <= 0 Then Exit Try

                numEnclChar = 0
                result = ""
                For p = 0 To TheRecord.Length - 1
                    If TheRecord.Chars(CInt(p)) = EnclosedByChar Then numEnclChar += 1
                    If TheRecord.Chars(CInt(p)) = Del Then
                        ' An odd count means an opening enclosing character has been seen without
                        ' its closing partner, so this delimiter is inside a quoted field.
                        If numEnclChar Mod 2 <> 0 Then
                            ' Quote (doublequote) count is not equal (meaning that we are in a quoted string)
                            result = result & "{<xVISEnclChar>}"
                        Else
                            result = result & TheRecord.Chars(CInt(p))
                        End If
                    Else
                        result = result & TheRecord.Chars(CInt(p))
                    End If
                Next

            Catch Ex As Exception
                result = TheRecord
            End Try

            SetDelimiterPlaceholders = result

        End Function

        ''' <summary>
        ''' Turns each placeholder token in a field back into the delimiter; an empty or Nothing
        ''' field is returned as given.
        ''' </summary>
        Private Function GetDelimiterPlaceHolders(ByVal Del As String, ByVal TheField As String) As String

            Dim result As String

            Try

                result = TheField

                If TheField Is Nothing OrElse TheField.Length <= 0 Then Exit Try
                result = TheField.Replace("{<xVISEnclChar>}", Del)

            Catch Ex As Exception
                result = TheField
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Normalises a field's text according to the column's Datatype, but still returns a
        ''' string. Numeric types round-trip through a conversion, so "007" for Integer becomes "7".
        ''' Text-like, date and unknown types are returned untouched, padding included. Boolean text
        ''' is trimmed first.
        ''' </summary>
        Public Function ConvertStringToValue(ByVal Value As String, ByVal fs As TextFileStructure) As String
            Try

                ' Matching is case-sensitive, so a Datatype such as "integer" falls to Case Else
                ' and the text passes through unconverted.
                Select Case fs.Datatype
                    Case "BigInt"
                        ConvertStringToValue = CStr(CLng(Value))
                    Case "Long"
                        ConvertStringToValue = CStr(CLng(Value))
                    Case "Boolean"
                        ConvertStringToValue = CStr(CBool(Value.Trim))
                    Case "Char"
                        ConvertStringToValue = Value
                    Case "String"
                        ConvertStringToValue = Value
                    Case "DateTime"
                        ConvertStringToValue = Value
                    Case "Date"
                        ConvertStringToValue = Value
                    Case "Decimal"
                        ConvertStringToValue = CStr(CDec(Value))
                    Case "Double"
                        ConvertStringToValue = CStr(CDbl(Value))
                    Case "Integer"
                        ConvertStringToValue = CStr(CInt(Value))
                    Case "Number"
                        ConvertStringToValue = CStr(CDec(Value))
                    Case "SmallInt"
                        ConvertStringToValue = CStr(CShort(Value))
                    Case "Varchar"
                        ConvertStringToValue = Value
                    Case Else
                        ConvertStringToValue = Value
                End Select

            Catch Ex As Exception
                ' Any conversion failure, for example a blank field or "abc" in an Integer column,
                ' silently gives an empty string instead of an error.
                ConvertStringToValue = ""
            Finally
            End Try
        End Function

#End Region

    End Class

End Namespace
