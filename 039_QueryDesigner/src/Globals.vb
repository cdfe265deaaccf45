Imports Microsoft.Win32
Imports NorteVo
Imports BrasaZa.DatabaseClasses
Imports BeldeTia.LorsaBex
Imports PelreTo.PririRia
Imports NorteVo.LanreVex
Imports System.Text

Public Module Globals
#Region "Public Enums"
    Public Enum Scopes
        Local = 0
        Enterprise = 1
        EnterpriseLocal = 2
    End Enum
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Validates the Web Service connection and returns the reference to the EWS web service interface
    ''' </summary>
    ''' <param name="ws">Reference to Web Service Interface</param>
    ''' <param name="WebServiceURL">The URL to the web service.  If this is a valid reference to a web service interface then you can pass null for the URL.  You must ALWAYS pass this value if you are trying to create the web service interface.</param>
    ''' <param name="TimeoutInSeconds">The timeout in seconds for our web service.</param>
    ''' <returns>True if the connection could be established.  False if the connection failed or an exception was caught and optionally displayed.</returns>
    ''' <remarks>This function assumes that you pass either a Null value or an initiated web service interface class for ws.  If ws has a value
    ''' this function then attempts to ping the web service simply by retieving various tables on the back end that confirm we can connect.  If a connection
    ''' to the web serviec is maintained a value of TRUE is returned.  If ws is passed in a Null value then this function will try to establish a connection
    ''' using the values passed into WebServiceURL for the web service URL. TRUE is returned if a connection was established and false is returned on failure.
    ''' If ShowErrors is set to true and an error occurs then this routine will display an error message containing details of what went wrong.
    ''' Also ws must still be cleaned up and disposed by the calling process outside of this function if you requested the connection to the web service from here.</remarks>
    Public Function ValidateWebServiceConnection(ByRef ws As LanreVexWebServices, _
                                     ByVal WebServiceURL As String, _
                                     ByVal TimeoutInSeconds As Integer, _
                                     ByVal ShowErrors As Boolean) As Boolean
        Dim bsRow As Int32 = 1
        Dim pingTestResults As String = ""
        Dim bSuccess As Boolean = False
        Dim bComErrors As Boolean = False
        Const AttemptsAllowed As Integer = 3
        Const PingSleepMilliseconds As Integer = 1000

        pingTestResults = ""
        bSuccess = False

        Try
            'make the web service interface
            If ws Is Nothing Then
                ws = New LanreVexWebServices
                ws.Url = WebServiceURL
                ws.Timeout = TimeoutInSeconds * 1000
            End If

            ' A proxy passed in without a URL takes WebServiceURL. The Nothing check has to come
            ' before the Trim check, because Trim on a null Url would throw.
            If ws.Url Is Nothing Then
                ws.Url = WebServiceURL
            End If

            If ws.Url.Trim = "" Then
                ws.Url = WebServiceURL
            End If

            ' A timeout under 60 seconds (60000 ms) is replaced by TimeoutInSeconds, so
            ' TimeoutInSeconds = 30 gives 30000 ms. A proxy already set to 60000 ms or more keeps
            ' its own timeout.
            If ws.Timeout < (1000 * 60) Then
                ws.Timeout = TimeoutInSeconds * 1000
            End If

            ' Up to three pings are tried. Each failed ping disposes ws and replaces it with a new
            ' proxy built from WebServiceURL, then waits one second. After a failure the caller's
            ' ws therefore points at a new instance, not the one passed in.
            For bsRow = 1 To AttemptsAllowed
                pingTestResults = ws.PingSimple()

                If pingTestResults Is Nothing Then
                    pingTestResults = ""
                End If

                ' Only the exact reply "[OK]" counts as success. Any other reply, including an
                ' empty or null one, leads to a retry.
                If pingTestResults = "[OK]" Then
                    bSuccess = True
                    Exit For
                Else
                    ws.Dispose()
                    ws = New LanreVexWebServices
                    ws.Url = WebServiceURL
                    ws.Timeout = TimeoutInSeconds * 1000
                    System.Threading.Thread.Sleep(PingSleepMilliseconds)
                End If
            Next
        Catch ex As Exception
            ' An exception stops the retries at once. bComErrors keeps the later "ping failed"
            ' message from showing, so the user sees only the exception text.
            bComErrors = True
            If ShowErrors = True Then
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If
        Finally
            If ws Is Nothing Then
                ws = New LanreVexWebServices
                ws.Url = WebServiceURL
                ws.Timeout = TimeoutInSeconds * 1000
            End If
        End Try

        If bSuccess = False Then
            If ShowErrors = True And bComErrors = False Then
                bsMessageBox("Unable to ping the Web Services.  Ping test failed " & AttemptsAllowed.ToString & " times.", _
                             bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If
        End If

        Return bSuccess

    End Function

    ''' <summary>
    ''' Returns a boolean value that tells you whether or not to show the Level 1 parameters dialog that prompts you for parameter
    ''' values.  Typically you do not want to show the parameters dialog window if no parameters exist in the selected query or
    ''' if the only existing parameter is BSAUSER.
    ''' </summary>
    ''' <param name="Parameters">The BSParametersCollection collection of parameters that you want to interrogate here.</param>
    ''' <returns>TRUE/FALSE</returns>
    ''' <remarks>In BlueSky Query Designer the best way to use this function is to pass in the query selected from the Top Tier Query
    ''' Explorer and then check the user pref setting to see if we will show the parameters as they are selected.  If so, call this function
    ''' with the same query.  If this function returns TRUE then if we prompted the user for user prefs then show the user prefs.
    ''' This avoids showing the parameters dialog in instances where it is not needed.</remarks>
    Public Function ShowParametersDialog(ByVal Parameters As BSParametersCollection) As Boolean
        Dim bReturn As Boolean = False

        ' The dialog is wanted when there is at least one parameter other than a lone BSAUSER. A
        ' lone BSAUSER gives False, while BSAUSER plus one other gives True. A null collection
        ' also gives False.
        If Parameters IsNot Nothing Then
            If Parameters.Count = 0 Then
                bReturn = False
            ElseIf Parameters.Count = 1 Then
                If Parameters(0).pName <> "BSAUSER" Then
                    bReturn = True
                Else
                    bReturn = False
                End If
            ElseIf Parameters.Count > 1 Then
                bReturn = True
            End If
        Else
            bReturn = False
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Converts an array of LogEvent objects to a collection of LogEvent objects.
    ''' </summary>
    ''' <param name="le"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertZENTAVIOLogArray(ByVal le() As LanreVex.LogEvent) As LogEventCollection
        Dim rtn As New LogEventCollection
        Dim item As LanreVex.LogEvent
        Dim t As Integer
        Dim le2 As BeldeTia.LorsaBex.LogEvent


        ' A null array yields an empty collection, never Nothing. Elements are used without a null
        ' check, so each one must be non-null.
        If le IsNot Nothing Then
            For t = 0 To le.GetUpperBound(0)
                item = le(t)

                le2 = New BeldeTia.LorsaBex.LogEvent
                le2.Group = item.Group
                le2.LogEventDateString = item.LogEventDateString
                le2.LogEventDateTime = item.LogEventDateTime
                le2.LogEventID = item.LogEventID
                le2.LogEventJobName = item.LogEventJobName
                le2.LogEventMessage = item.LogEventMessage
                le2.LogEventPID = item.LogEventPID
                le2.LogEventType = item.LogEventType
                le2.RequestMessage = item.RequestMessage
                le2.RequestStatus = item.RequestStatus
                le2.Sequence = item.Sequence

                rtn.Add(le2)
            Next
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Converts an LanreVex.CompilationReturnObject to a CompilationReturnObject
    ''' </summary>
    ''' <param name="cro">LanreVex.CompilationReturnObject object</param>
    ''' <returns>CompilationReturnObject</returns>
    ''' <remarks></remarks>
    Public Function ConvertCompilationReturnObject(ByVal cro As LanreVex.CompilationReturnObject) As PelreTo.PririRia.CompilationReturnObject
        Dim rtn As New PelreTo.PririRia.CompilationReturnObject
        Dim ce1 As LanreVex.CRCompilerError = Nothing
        Dim ce2 As PelreTo.PririRia.CRCompilerError

        ' When cro is null the result keeps its default values and CompileErrors is not assigned
        ' here.
        If Not cro Is Nothing Then
            rtn.AdditionalMessages = cro.AdditionalMessages
            rtn.IsJobRunning = cro.IsJobRunning
            rtn.JobBaseDirectory = cro.JobBaseDirectory
            rtn.JobCacheDbFile = cro.JobCacheDbFile
            rtn.JobControlFile = cro.JobControlFile
            rtn.JobEXEFile = cro.JobEXEFile
            rtn.JobLastLogFile = cro.JobLastLogFile
            rtn.JobLogFile = cro.JobLogFile
            rtn.JobName = cro.JobName
            rtn.JobParamFile = cro.JobParamFile
            rtn.JobStatisticsFile = cro.JobStatisticsFile
            rtn.JobStatusFile = cro.JobStatusFile
            rtn.JobVBFile = cro.JobVBFile
            rtn.Output = cro.Output
            rtn.Status = cro.Status
            rtn.TheCode = cro.TheCode

            ' When cro is non-null, CompileErrors is always a collection, empty when the source
            ' array is null. Null entries in the source are skipped.
            rtn.CompileErrors = New Global.PelreTo.PririRia.CRCompilerErrorCollection

            If Not cro.CompileErrors Is Nothing Then
                For t As Integer = 0 To cro.CompileErrors.GetUpperBound(0)
                    ce1 = cro.CompileErrors(t)
                    If Not ce1 Is Nothing Then
                        ce2 = New PelreTo.PririRia.CRCompilerError
                        ce2.Column = ce1.Column
                        ce2.ErrorNumber = ce1.ErrorNumber
                        ce2.ErrorText = ce1.ErrorText
                        ce2.FileName = ce1.FileName
                        ce2.IsOtherError = ce1.IsOtherError
                        ce2.IsWarning = ce1.IsWarning
                        ce2.Line = ce1.Line
                        rtn.CompileErrors.Add(ce2)
                    End If
                Next
            End If
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Replaces all occurances of the pattern within the text with the replacement value.
    ''' </summary>
    ''' <param name="original"></param>
    ''' <param name="pattern"></param>
    ''' <param name="replacement"></param>
    ''' <param name="comparisonType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StringReplace(ByVal original As String, _
                                      ByVal pattern As String, _
                                      ByVal replacement As String, ByVal comparisonType As StringComparison) As String


        ' Returns the original text if either the pattern is null or empty.
        If original Is Nothing Then
            Return Nothing
        End If

        ' A null original gives Nothing back. A null or empty pattern returns the original
        ' unchanged, which also keeps the loop from matching at every index.
        If String.IsNullOrEmpty(pattern) Then
            Return original
        End If

        Dim lenPattern As Integer = pattern.Length
        Dim idxPattern As Integer = -1
        Dim idxLast As Integer = 0

        Dim result As New StringBuilder

        Try
            While True
                ' The search resumes at the end of the previous match.
                ' Replacing "ab" in "xabyab" with "Z" finds matches at 1 and 4 and gives "xZyZ".
                idxPattern = original.IndexOf(pattern, idxLast, comparisonType)

                If idxPattern < 0 Then
                    result.Append(original, idxLast, original.Length - idxLast)
                    Exit While
                End If

                result.Append(original, idxLast, idxPattern - idxLast)
                result.Append(replacement)

                idxLast = idxPattern + lenPattern
            End While
        Catch ex As Exception
            ' After any exception the original text is returned unchanged, not a partly replaced
            ' string.
            result = New StringBuilder
            result.Append(original)
        End Try

        Return result.ToString()
    End Function

    Public Function FormatTable(ByVal CanonicalTableName As String) As String
        Dim t As New TableObject
        Dim rtn As String = ""
        Dim w As String = ""
        Dim d As String = ""
        Dim tb As String = ""

        'This function parses a canonical table name and puts [] around each part.

        rtn = CanonicalTableName

        Try
            ' Only names that still contain a space after trimming are parsed and bracketed. Other
            ' names are returned as given, and a null name fails inside the Try and comes back as
            ' Nothing.
            If CanonicalTableName.Trim.Contains(" ") = True Then
                t.ParseTableName(CanonicalTableName, w, d, tb)
                ' When both leading parts are blank, only the table part is bracketed, so tb = "My
                ' Table" gives "[My Table]". The w and d parts are trimmed, but tb is used as it
                ' stands.
                If w.Trim = "" And d.Trim = "" Then
                    rtn = "[" & tb & "]"
                    Exit Try
                End If

                If w.Trim = "" Then
                    rtn = "[" & d.Trim & "].[" & tb & "]"
                    Exit Try
                End If

                rtn = "[" & w.Trim & "].[" & d.Trim & "].[" & tb & "]"
                Exit Try
            End If

            rtn = CanonicalTableName

        Catch ex As Exception
            'ignore
        End Try

        Return rtn
    End Function

    Public Function SmartBracket(ByVal value As String) As String
        Dim returnValue As String = ""

        If value Is Nothing Then
            Return value
        End If

        returnValue = value

        ' Brackets are added only when a space remains after trimming. The opening check uses the
        ' untrimmed value and the closing check the trimmed one. "My Col" gives "[My Col]", "[My
        ' Col" gives "[My Col]", and "[My Col]" is left alone.
        If returnValue.Trim.Contains(" ") = True Then
            If returnValue.StartsWith("[") = False Then
                returnValue = "[" & returnValue
            End If
            If returnValue.Trim.EndsWith("]") = False Then
                returnValue = returnValue & "]"
            End If
        End If

        Return returnValue

    End Function
    Public Function FormatField(ByVal FieldName As String) As String
        Dim f As New TableObject
        Dim rtn As String = ""
        Dim t As String = ""
        Dim d As String = ""

        'This function parses a canonical field name and puts [] around each part.

        rtn = FieldName

        Try
            ' Only names containing a space are split by ParseFieldName. With a blank t only d is
            ' bracketed.
            If FieldName.Trim.Contains(" ") = True Then
                f.ParseFieldName(FieldName, t, d)
                If t.Trim = "" Then
                    rtn = "[" & d & "]"
                    Exit Try
                End If
                ' A trailing ")" is moved outside the brackets, so t = "COUNT(x", d = "a b)" gives
                ' "COUNT(x.[a b])".
                If d.Trim.EndsWith(")") = True Then
                    'This handles a COUNT for a table
                    d = d.Substring(0, d.Length - 1)
                    rtn = t.Trim & ".[" & d & "])"
                    Exit Try
                End If
                rtn = t.Trim & ".[" & d & "]"
                Exit Try
            End If

            rtn = FieldName
        Catch ex As Exception
            'Ignore
        End Try

        If rtn Is Nothing Then
            rtn = ""
        End If

        ' A result of "[]" or "" falls back to the input, so an unparsable name is returned
        ' unchanged and a null name comes back as Nothing.
        If rtn = "[]" Then
            rtn = FieldName
        End If

        If rtn = "" Then
            rtn = FieldName
        End If

        Return rtn

    End Function
    Public Function PrepStringForQuery(ByVal value As String, ByVal EmptyEqualsNull As Boolean) As String
        Dim test As String = value

        Try

            If value Is Nothing Then
                value = ""
            End If
            ' A whitespace-only value counts as empty. With EmptyEqualsNull it becomes the
            ' unquoted keyword NULL, otherwise an empty SQL string ''.
            If value.Trim = "" Then
                If EmptyEqualsNull = True Then
                    Return "NULL"
                Else
                    Return "''"
                End If
            End If

            'Replace single quotes with two single quotes.
            value = value.Replace("'", "''")
            ' Quotes are doubled before wrapping, so "it's" becomes "'it''s'". The doubled
            ' value is always wrapped in a pair of quotes.
            value = "'" & value & "'"
        Catch ex As Exception
            ' If anything fails, the unmodified input is returned.
            value = test
        End Try
        Return value
    End Function
    Public Sub CreateDontAskTimeoutFile()
        Dim s As String
        Dim f As System.IO.FileStream = Nothing

        Try
            s = System.AppDomain.CurrentDomain.BaseDirectory
            ' BaseDirectory may or may not end with a backslash, so one is added before the file
            ' name is joined.
            If s(s.Length - 1) <> "\" Then
                s = s & "\"
            End If
            ' FileMode.Create makes an empty file or truncates an existing one. Only the file's
            ' presence matters to DontAskTimeoutFileExists.
            f = New System.IO.FileStream(s & "DontAskTimeout.dat", IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
        Catch ex As Exception
            'Ignore errors
        Finally
            If Not f Is Nothing Then
                f.Flush()
                f.Close()
                f.Dispose()
                f = Nothing
            End If
        End Try
    End Sub
    Public Sub DeleteDontAskTimeoutFile()
        Dim s As String

        Try
            s = System.AppDomain.CurrentDomain.BaseDirectory
            If s(s.Length - 1) <> "\" Then
                s = s & "\"
            End If
            ' A missing file is not an error, and any delete failure is ignored.
            If System.IO.File.Exists(s & "DontAskTimeout.dat") = True Then
                System.IO.File.Delete(s & "DontAskTimeout.dat")
            End If
        Catch ex As Exception
            'Ignore errors
        End Try
    End Sub
    Public Function DontAskTimeoutFileExists() As Boolean
        Dim s As String

        Try
            s = System.AppDomain.CurrentDomain.BaseDirectory
            If s(s.Length - 1) <> "\" Then
                s = s & "\"
            End If
            If System.IO.File.Exists(s & "DontAskTimeout.dat") = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            'Ignore errors
        End Try

    End Function
    Public Sub TraceLog(ByVal FileNameNoPath As String, ByVal sOutput As String)
        Dim s As String
        Dim leader As String
        Dim lCount As Integer
        Dim lf As String = vbCrLf
        Dim sFile As String

        Dim f As System.IO.FileStream = Nothing
        Dim sw As System.IO.StreamWriter = Nothing

        Try
            s = System.AppDomain.CurrentDomain.BaseDirectory
            If s(s.Length - 1) <> "\" Then
                s = s & "\"
            End If

            lCount = 0
            sFile = s & FileNameNoPath
            ' A new log is created, and an existing one is opened for append so earlier entries
            ' are kept. FileShare.ReadWrite lets other readers and writers keep the file open.
            If System.IO.File.Exists(sFile) = False Then
                'Create it
                Try
                    f = New System.IO.FileStream(sFile, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                Catch ex As Exception
                    f = Nothing
                End Try
            Else
                'Open it
                Try
                    f = New System.IO.FileStream(sFile, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                Catch ex As Exception
                    f = Nothing
                End Try
            End If

            ' If opening fails, the file is deleted and opened or created once more. If that also
            ' fails, f stays Nothing and the entry is dropped without an error.
            If f Is Nothing Then
                'If the Open fails, then see if we can re-create
                'it. There are several, short windows of time in
                'which the Open may fail.

                Try
                    If System.IO.File.Exists(sFile) = True Then
                        System.IO.File.Delete(sFile)
                    End If
                Catch ex As Exception
                    'Ignore errors
                End Try

                If System.IO.File.Exists(sFile) = False Then
                    'Create it
                    Try
                        f = New System.IO.FileStream(sFile, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    Catch ex As Exception
                    End Try
                Else
                    'Open it
                    Try
                        f = New System.IO.FileStream(sFile, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                    Catch ex As Exception
                    End Try
                End If
            End If

            If f Is Nothing Then
                Exit Sub
            End If

            'Write the string out.
            leader = "*Trace: " & Now.ToShortDateString & " " & _
                Now.ToLongTimeString & " - "

            sw = New IO.StreamWriter(f)
            ' Each entry reads "*Trace: <short date> <long time> - text". The two extra CRLFs plus
            ' WriteLine's own leave two blank lines between entries.
            sw.WriteLine(leader & sOutput & lf & lf)
            sw.Flush()
            f.Flush()
        Catch ex As Exception
            ' Errors other than opening the file reach the caller.
            Throw ex
        Finally
            ' The writer is closed before the stream so buffered text is written out before the
            ' file handle is released.
            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If
            If Not f Is Nothing Then
                f.Close()
                f = Nothing
            End If
        End Try
    End Sub
    Public Sub DeleteTraceLog(ByVal FileNameNoPath As String)
        Dim s As String
        Dim sFile As String

        Try
            s = System.AppDomain.CurrentDomain.BaseDirectory
            If s(s.Length - 1) <> "\" Then
                s = s & "\"
            End If

            sFile = s & FileNameNoPath

            If System.IO.File.Exists(sFile) = True Then
                System.IO.File.Delete(sFile)
            End If
        Catch ex As Exception
            'Ignore errors
        End Try
    End Sub
    Public Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
        Dim f As System.IO.FileStream = Nothing
        Dim sw As System.IO.StreamWriter = Nothing
        Dim bSuccess As Boolean = False

        Dim fileEncoding As String = Nothing
        Dim encObject As System.Text.Encoding

        Try
            ' fileEncoding is always Nothing here, so text is written in ISO-8859-1. A numeric
            ' string would be taken as a code page number instead.
            If fileEncoding Is Nothing Then
                fileEncoding = "ISO-8859-1"
            End If
            If fileEncoding.Trim = "" Then
                fileEncoding = "ISO-8859-1"
            End If

            If IsNumeric(fileEncoding) = True Then
                encObject = System.Text.Encoding.GetEncoding(CInt(fileEncoding))
            Else
                encObject = System.Text.Encoding.GetEncoding(fileEncoding)
            End If

            ' FileMode.Create overwrites any existing file, and FileShare.None blocks other access
            ' while writing. The function either returns True or throws.
            f = New System.IO.FileStream(sFile, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            sw = New System.IO.StreamWriter(f, encObject)
            sw.Write(sOutput)
            sw.Flush()
            bSuccess = True
        Catch ex As Exception
            Throw ex
        Finally
            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If
            If Not f Is Nothing Then
                f.Close()
                f = Nothing
            End If
        End Try
        Return bSuccess
    End Function
    Public Function ReadTextFile(ByVal sFile As String) As String
        Dim f As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Dim rtn As String = ""
        Dim fileEncoding As String = Nothing
        Dim encObject As System.Text.Encoding

        rtn = ""

        ' A missing file gives the literal text "No output found" rather than an empty string.
        If System.IO.File.Exists(sFile) = False Then
            Return "No output found"
        End If

        Try
            ' As in DumpToTextFile, the file is always read as ISO-8859-1, so the two functions
            ' round-trip the same characters.
            If fileEncoding Is Nothing Then
                fileEncoding = "ISO-8859-1"
            End If
            If fileEncoding.Trim = "" Then
                fileEncoding = "ISO-8859-1"
            End If

            If IsNumeric(fileEncoding) = True Then
                encObject = System.Text.Encoding.GetEncoding(CInt(fileEncoding))
            Else
                encObject = System.Text.Encoding.GetEncoding(fileEncoding)
            End If

            f = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            sr = New System.IO.StreamReader(f, encObject)
            rtn = sr.ReadToEnd

        Catch ex As Exception
            ' Read errors come back as the ProcessException text in place of file content instead
            ' of being thrown.
            rtn = BrasaZa.Globals.ProcessException(ex, "ReadTextFile")
        Finally
            If Not sr Is Nothing Then
                sr.Close()
                sr = Nothing
            End If
            If Not f Is Nothing Then
                f.Close()
                f = Nothing
            End If
        End Try
        Return rtn
    End Function
    Public Function GetTableFromDataSet(ByVal ds As DataSet, ByVal TableName As String) As DataTable
        Dim rtn As DataTable = Nothing

        ' A null name, DataSet or Tables collection gives Nothing. A name not present in the
        ' DataSet also gives Nothing.
        If Not TableName Is Nothing Then
            If Not ds Is Nothing Then
                If Not ds.Tables Is Nothing Then
                    rtn = ds.Tables(TableName)
                End If
            End If
        End If

        Return rtn
    End Function
    Public Function CountStringOccurrences(ByVal text As String, ByVal pattern As String) As Integer
        Dim count As Integer = 0

        Dim pos As Integer = 0
        ' Matches are counted without overlap, since the search skips the whole pattern after each
        ' hit. "aaaa" with "aa" gives 2.
        While (InlineAssignHelper(pos, text.IndexOf(pattern, pos))) <> -1
            pos += pattern.Length
            count += 1
        End While
        Return count
    End Function
    Private Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
#End Region

#Region "Get My Documents Path"
    Public Function GetMyDocumentsPath() As String
        Dim rtn As String = ""

        Dim s As String = ""

        Try
            rtn = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ' If the folder lookup fails or gives an empty path, the error is ignored and "" is
            ' returned.
            If rtn(rtn.Length - 1) <> "\" Then
                rtn = rtn & "\"
            End If

        Catch ex As Exception
            'ignore
        End Try

        Return rtn

    End Function

#End Region

    ''' <summary>
    ''' Returns a string path for the BlueSkyAnalytics directory in MyDocuments.  If this directory does not exist then it is created.
    ''' </summary>
    ''' <returns>String path to MyDocuments\BlueSkyAnalytics</returns>
    ''' <remarks></remarks>
    Public Function GetMyDocumentsBlueSkyAnalyticsPath() As String
        Dim BlueSkyAnalyticsPath As String = ""

        Try
            BlueSkyAnalyticsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If BlueSkyAnalyticsPath(BlueSkyAnalyticsPath.Length - 1) <> "\" Then
                BlueSkyAnalyticsPath = BlueSkyAnalyticsPath & "\"
            End If
            BlueSkyAnalyticsPath = BlueSkyAnalyticsPath & "BlueSkyAnalytics\"

            ' The folder is created when missing. Errors are ignored, so the path can be returned
            ' even if the folder could not be created.
            If System.IO.Directory.Exists(BlueSkyAnalyticsPath) = False Then
                System.IO.Directory.CreateDirectory(BlueSkyAnalyticsPath)
            End If

        Catch ex As Exception
            'ignore
        End Try

        Return BlueSkyAnalyticsPath

    End Function

    ''' <summary>
    ''' This function examines a color object and attempts to find a named color object that has exactly the same
    ''' color value.  If found then a new color object is returned that has all values the same,
    ''' but now has a name for a known color if found.  For example, Color.FromArgb(255,0,0,0)
    ''' will return as color.black since the values are exactly the same.
    ''' </summary>
    ''' <param name="c"></param>
    ''' <returns></returns>
    ''' <remarks>This only works if you know that the color object being sent in is either unnamed or
    ''' has exactly the value of a color that is named.</remarks>
    Public Function ConvertColorToMeaningfulColor(ByVal c As System.Drawing.Color) As System.Drawing.Color
        Dim properties As System.Reflection.PropertyInfo() = _
            GetType(System.Drawing.Color).GetProperties()
        Dim colorConverter As New System.Drawing.ColorConverter
        Dim newColor As System.Drawing.Color
        Dim testColor As System.Drawing.Color
        Dim rtn As System.Drawing.Color = c

        ' An unnamed colour's Name is its eight hex digits AARRGGBB. Substring(2) drops the alpha
        ' pair, so FromHtml gets #RRGGBB and newColor always has alpha 255. Only fully opaque
        ' colours can match: Color.FromArgb(255,0,0,0) has Name "ff000000", becomes "#000000" and
        ' matches Black.
        If c.Name.Length = 8 Then
            Try
                'This will ALWAYS succeed if testing on a color object name that is long enough.
                'The question is whether or not what comes out is actually useful to us.
                newColor = System.Drawing.ColorTranslator.FromHtml("#" + (c.Name.Substring(2)))

                ' Properties are scanned in reflection order and the first colour with equal ARGB
                ' wins. Colours sharing a value, such as Aqua and Cyan, resolve to whichever is
                ' listed first.
                For Each pi As System.Reflection.PropertyInfo In properties
                    If pi.PropertyType.Name = "Color" Then

                        'Get the named color for this property
                        testColor = CType(colorConverter.ConvertFromString(pi.Name), System.Drawing.Color)

                        If testColor.R = newColor.R And _
                            testColor.G = newColor.G And _
                            testColor.B = newColor.B And _
                            testColor.A = newColor.A Then
                            rtn = testColor
                            Exit For
                        End If
                    End If
                Next
            Catch ex As FormatException
                'do nothing
            End Try
        End If

        ' If no named colour matches, or the name is not eight characters long, the input colour
        ' is returned unchanged.
        Return rtn

    End Function

End Module
