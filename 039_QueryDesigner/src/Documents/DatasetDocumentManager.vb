Option Explicit On

Imports System.Text
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports NorteVo.bsMsgBox
Imports BeldeTia.LorsaBex
Imports ICSharpCode.SharpZipLib.Zip


Namespace Documents
''' <summary>
''' Its public methods fall into two groups: synchronous calls that return or throw, and the run
''' started by ExecuteDataset, which reports only through CompilerErrorEvent, DatasetExceptionEvent,
''' UpdateProgress and DatasetResultsCompletedEvent, so callers of ExecuteDataset must subscribe
''' before starting it.
''' </summary>
Public Class DatasetDocumentManager

#Region "Dataset module properties"

    ''' <summary>
    ''' Base URL used by most web calls in this class; RuntimeInitializeQueries, InitializeWorld and
    ''' the RuntimeInitializeQueries call inside CompileScheduledDataset take their URL as a
    ''' parameter instead, so the two can differ.
    ''' </summary>
    Dim m_WebServiceURL As String
    ''' <summary>
    ''' Filled from the Ping reply in the connected constructor; the parsers in this class are given
    ''' their separator as a method argument rather than reading this field.
    ''' </summary>
    Private m_AppSeparator As String
    ''' <summary>
    ''' Stays -1 until set by the constructor, the property or CompileScheduledDataset, which
    ''' overwrites it with RunAsUserId.
    ''' </summary>
    Dim m_CurrentUserId As Integer
    ''' <summary>
    ''' Sent to the server as the BSAUSER parameter by ExecuteDataset and RuntimeInitializeQueries,
    ''' so it must be set before either runs.
    ''' </summary>
    Dim m_CurrentUserName As String
    ''' <summary>
    ''' Only decides whether the four-argument constructor pings the server; nothing else here reads
    ''' it.
    ''' </summary>
    Dim m_IsConnected As Boolean

    ''' <summary>
    ''' The one file stream shared by GetLockedFileHandle, ReadDatasetDocumentFile,
    ''' WriteDatasetDocumentFile and Cleanup; only one document file can be open at a time, and
    ''' Cleanup always closes it and sets it back to Nothing.
    ''' </summary>
    Private infile_stream As FileStream

    ''' <summary>
    ''' Path read or written by ReadDatasetDocumentFile and WriteDatasetDocumentFile; FileImport and
    ''' FileExport set it before calling them.
    ''' </summary>
    Dim m_FileName As String
    ''' <summary>
    ''' Seconds. Serves both as the number of one-second retries in GetLockedFileHandle and as the
    ''' query timeout passed to RunQuery for local data sources; ExecuteEnterpriseLocalDataSources
    ''' overwrites it with its own timeout argument.
    ''' </summary>
    Dim m_FileTimeout As Integer
    ''' <summary>
    ''' Either an encoding name or a numeric code page; Nothing or blank falls back to ISO-8859-1
    ''' each time it is used.
    ''' </summary>
    Dim m_Encoding As String
    ''' <summary>
    ''' The document that every run, validation and cache method works on; most of them dereference
    ''' it without a Nothing check.
    ''' </summary>
    Dim m_Document As DatasetDocument

    ''' <summary>
    ''' These four values are only stored and returned through their properties; no method in this
    ''' class reads them.
    ''' </summary>
    Dim m_ZENTAVIOServer As String
    Dim m_ZENTAVIOUserName As String
    Dim m_ZENTAVIOPassword As String
    Dim m_ZENTAVIOPort As String

    ''' <summary>
    ''' Job file paths on the server, copied from the compile result by ExecuteDataset and
    ''' CompileScheduledDataset; the control file, status file and base directory are later used to
    ''' stop, poll and clean up the job.
    ''' </summary>
    Dim m_JobEXEFile As String = ""
    Dim m_JobVBFile As String = ""

    Dim m_JobControlFile As String = ""
    Dim m_JobStatusFile As String = ""

    Dim m_JobParamFile As String = ""
    Dim m_JobStatisticsFile As String = ""
    Dim m_JobLogFile As String = ""
    Dim m_JobLastLogFile As String = ""
    Dim m_JobBaseDirectory As String = ""

    'DataCache properties
    Dim m_JobCacheDbFile As String = ""

    ''' <summary>
    ''' Raw running-state text from the compile result: either "NO" or a "state:pid" pair that
    ''' ExecuteDataset splits into m_JobRunning and m_PID.
    ''' </summary>
    Dim m_IsJobRunning As String = ""
    Dim m_JobRunning As String = ""
    ''' <summary>
    ''' Set just before each local query runs; AddOrUpdateStatistics reads it when it creates a new
    ''' statistics entry.
    ''' </summary>
    Dim m_JobStartTime As DateTime
    Dim m_PID As String = ""

    ''' <summary>
    ''' Last status string the polling loop saw, already trimmed and upper-cased.
    ''' </summary>
    Dim m_LastRunFinalStatus As String = ""

    ''' <summary>
    ''' Log events of the last run, replaced when a log is downloaded and appended to for
    ''' local-source errors, "NO DATA RETURNED" notes and cache query logs.
    ''' </summary>
    Dim m_LastRunZENTAVIOLogEvents As LogEventCollection
    ''' <summary>
    ''' Per-query load statistics; ExecuteDataset and CompileScheduledDataset reset it to Nothing
    ''' and AddOrUpdateStatistics recreates it on first use.
    ''' </summary>
    Dim m_LastRunZENTAVIOJobStatistics As JobStatisticsCollection

    ''' <summary>
    ''' Set by CancelExecuteDataset and cleared by the run's completed handler, which uses it to
    ''' choose the cleanup path instead of downloading results.
    ''' </summary>
    Dim m_CancelRunRequested As Boolean

    ''' <summary>
    ''' Text log of the SQL sent to the cache database; each cache read and last-refreshed call
    ''' starts it again from an empty string.
    ''' </summary>
    Dim m_Log As String = ""
    ''' <summary>
    ''' Local folder for CACHE.DB and CACHE.BSZ. It must end with a separator, and when blank the
    ''' download methods set it to a Temp folder under the application base directory.
    ''' </summary>
    Dim m_LocalCacheFilePath As String = ""

    ''' <summary>
    ''' The worker for the current run; ExecuteDataset replaces it with a new instance each time, so
    ''' handlers are never attached twice to the same worker.
    ''' </summary>
    Dim RunStatusThreadWorker As New System.ComponentModel.BackgroundWorker

#End Region ' Dataset module properties

#Region "Constructors"
    ''' <summary>
    ''' Offline constructor: no server call is made, so AppSeparator stays Nothing until it is set
    ''' through its property.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_Encoding = "ISO-8859-1"
        m_FileTimeout = 30
        m_CancelRunRequested = False

        m_CurrentUserId = -1
        m_CurrentUserName = ""


        m_IsConnected = False

    End Sub

    ''' <summary>
    ''' When IsConnected is True and the URL is not blank, the constructor pings the server and
    ''' throws if the reply is an error, so an unreachable or failing server stops construction. A
    ''' blank URL skips the ping without error.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal IsConnected As Boolean)
        MyBase.New()

        Dim sRet As String = ""
        Dim PingObj As NorteVo.Parsers.Ping


        m_WebServiceURL = WebServiceURL

        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName

        m_Encoding = "ISO-8859-1"
        m_FileTimeout = 30
        m_IsConnected = IsConnected

        m_CancelRunRequested = False


        If m_IsConnected = True Then
            ' Replaces a Nothing URL with an empty string so the Trim test below cannot throw.
            If m_WebServiceURL Is Nothing Then m_WebServiceURL = ""
            Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing

            Try
                'ping the server
                If m_WebServiceURL.Trim <> "" Then
                    ' Each web call in this class builds its own proxy, sets Url and the timeout
                    ' from NorteVo.Globals, and passes a value from GenCert named after the web
                    ' method being called.
                    bsWs = New NorteVo.LanreVex.LanreVexWebServices
                    bsWs.Url = m_WebServiceURL
                    bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                    sRet = bsWs.Ping(NorteVo.Globals.GenCert("Ping"))
                    PingObj = New NorteVo.Parsers.Ping(sRet)
                    ' The Ping parser turns an error reply into ReturnType ERRORRET, which is
                    ' raised here as an exception carrying the server's message.
                    If PingObj.ReturnType = NorteVo.Parsers.ReturnTypes.ERRORRET Then
                        Throw New System.Exception(PingObj.ErrorMessage)
                    End If
                    ' Only a successful ping sets the separator; with a blank URL it stays
                    ' Nothing.
                    m_AppSeparator = PingObj.AppSeparator
                End If
            Catch ex As Exception
                Throw ex


            End Try

        End If

    End Sub

#End Region  ' Constructors

#Region "Properties"

    Public Sub CloseConnections()

    End Sub

    ''' <summary>
    ''' Never returns Nothing: a Nothing log is replaced with an empty string on read. Holds the SQL
    ''' text written by BuildDatasetSQLStatement, CreateIndexes and the cache read methods.
    ''' </summary>
    Public Property LastLog() As String
        Get
            If m_Log Is Nothing Then
                m_Log = ""
            End If
            Return m_Log
        End Get
        Set(ByVal value As String)
            m_Log = value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return Me.m_FileName
        End Get
        Set(ByVal Value As String)
            Me.m_FileName = Value
        End Set
    End Property

    ''' <summary>
    ''' In seconds; see m_FileTimeout for its two uses.
    ''' </summary>
    Public Property Timeout() As Integer
        Get
            Return Me.m_FileTimeout
        End Get
        Set(ByVal Value As Integer)
            Me.m_FileTimeout = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this replaces the document that all run and cache methods use;
    ''' ReadDatasetDocumentFile and DeserializeFromText also replace it.
    ''' </summary>
    Public Property Document() As DatasetDocument
        Get
            Return Me.m_Document

        End Get
        Set(ByVal DatasetDoc As DatasetDocument)
            m_Document = DatasetDoc

        End Set
    End Property

    ''' <summary>
    ''' Accepts an encoding name or a code page number given as text.
    ''' </summary>
    Public Property Encoding() As String
        Get
            Return m_Encoding
        End Get
        Set(ByVal Value As String)
            m_Encoding = Value
        End Set
    End Property

    Public Property ZENTAVIOServer() As String
        Get
            Return m_ZENTAVIOServer
        End Get
        Set(ByVal Value As String)
            m_ZENTAVIOServer = Value
        End Set
    End Property

    Public Property ZENTAVIOUserName() As String
        Get
            Return m_ZENTAVIOUserName
        End Get
        Set(ByVal Value As String)
            m_ZENTAVIOUserName = Value
        End Set
    End Property

    Public Property ZENTAVIOPassword() As String
        Get
            Return m_ZENTAVIOPassword
        End Get
        Set(ByVal Value As String)
            m_ZENTAVIOPassword = Value
        End Set
    End Property

    Public Property ZENTAVIOPort() As String
        Get
            Return m_ZENTAVIOPort
        End Get
        Set(ByVal Value As String)
            m_ZENTAVIOPort = Value
        End Set
    End Property

    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal Value As String)
            m_WebServiceURL = Value
        End Set
    End Property

    Public Property AppSeparator() As String
        Get
            Return m_AppSeparator
        End Get
        Set(ByVal Value As String)
            m_AppSeparator = Value
        End Set
    End Property
    Public Property CurrentUserId() As Integer
        Get
            Return m_CurrentUserId
        End Get
        Set(ByVal Value As Integer)
            m_CurrentUserId = Value
        End Set
    End Property
    Public Property CurrentUserName() As String
        Get
            Return m_CurrentUserName
        End Get
        Set(ByVal Value As String)
            m_CurrentUserName = Value
        End Set
    End Property

    Public Property JobEXEFile() As String
        Get
            Return m_JobEXEFile
        End Get
        Set(ByVal Value As String)
            m_JobEXEFile = Value
        End Set
    End Property

    Public Property JobVBFile() As String
        Get
            Return m_JobVBFile
        End Get
        Set(ByVal Value As String)
            m_JobVBFile = Value
        End Set
    End Property


    Public Property JobControlFile() As String
        Get
            Return m_JobControlFile
        End Get
        Set(ByVal Value As String)
            m_JobControlFile = Value
        End Set
    End Property

    Public Property JobStatusFile() As String
        Get
            Return m_JobStatusFile
        End Get
        Set(ByVal Value As String)
            m_JobStatusFile = Value
        End Set
    End Property


    Public Property JobParamFile() As String
        Get
            Return m_JobParamFile
        End Get
        Set(ByVal Value As String)
            m_JobParamFile = Value
        End Set
    End Property

    Public Property JobStatisticsFile() As String
        Get
            Return m_JobStatisticsFile
        End Get
        Set(ByVal Value As String)
            m_JobStatisticsFile = Value
        End Set
    End Property

    Public Property JobLogFile() As String
        Get
            Return m_JobLogFile
        End Get
        Set(ByVal Value As String)
            m_JobLogFile = Value
        End Set
    End Property

    Public Property JobLastLogFile() As String
        Get
            Return m_JobLastLogFile
        End Get
        Set(ByVal Value As String)
            m_JobLastLogFile = Value
        End Set
    End Property

    Public Property JobBaseDirectory() As String
        Get
            Return m_JobBaseDirectory
        End Get
        Set(ByVal Value As String)
            m_JobBaseDirectory = Value
        End Set
    End Property

    Public Property JobCacheDbFile() As String
        Get
            Return m_JobCacheDbFile
        End Get
        Set(ByVal Value As String)
            m_JobCacheDbFile = Value
        End Set
    End Property


    ''' <summary>
    ''' Raw running-state text from the compile result; ExecuteDataset splits it into JobRunning and
    ''' PID, and the polling loop sets it to "NO" on cancel.
    ''' </summary>
    Public Property IsJobRunning() As String
        Get
            Return m_IsJobRunning
        End Get
        Set(ByVal Value As String)
            m_IsJobRunning = Value
        End Set
    End Property

    Public Property JobRunning() As String
        Get
            Return m_JobRunning
        End Get
        Set(ByVal Value As String)
            m_JobRunning = Value
        End Set
    End Property

    Public Property PID() As String
        Get
            Return m_PID
        End Get
        Set(ByVal Value As String)
            m_PID = Value
        End Set
    End Property


    ''' <summary>
    ''' Folder used for CACHE.DB; it is concatenated directly with file names, so it needs a
    ''' trailing separator.
    ''' </summary>
    Public Property LocalCacheFilePath() As String
        Get
            Return m_LocalCacheFilePath
        End Get
        Set(ByVal Value As String)
            m_LocalCacheFilePath = Value
        End Set
    End Property


    ''' <summary>
    ''' Filled during a run or by DownloadScheduledDatabase; ReadCacheDatabase and
    ''' ReadCacheDatabaseRecordCount add a query-log event to it only when it is not Nothing.
    ''' </summary>
    Public ReadOnly Property LastRunZENTAVIOLogEvents() As LogEventCollection
        Get
            Return m_LastRunZENTAVIOLogEvents
        End Get
    End Property

    Public ReadOnly Property LastRunZENTAVIOJobStatistics() As JobStatisticsCollection
        Get
            Return m_LastRunZENTAVIOJobStatistics
        End Get
    End Property
    ''' <summary>
    ''' Empty until the polling loop has read at least one status from the server.
    ''' </summary>
    Public ReadOnly Property LastRunFinalStatus() As String
        Get
            Return m_LastRunFinalStatus
        End Get
    End Property

    ''' <summary>
    ''' ExecuteDataset replaces whatever worker is set here, so a worker assigned through this
    ''' property is only used by CancelExecuteDataset until the next run starts.
    ''' </summary>
    Public Property BackgroundRunWorker() As System.ComponentModel.BackgroundWorker
        Get
            Return RunStatusThreadWorker
        End Get
        Set(ByVal value As System.ComponentModel.BackgroundWorker)
            RunStatusThreadWorker = value
        End Set
    End Property


#End Region ' Properties

#Region "Public methods"

    ''' <summary>
    ''' Returns the SourceIds of all web-service-bound queries as a comma list, skipping ids -1 and
    ''' 0. For queries with ids 12, -1 and 7 it returns "12,7": the comma is chosen from whether
    ''' RetVal is still empty, so skipped ids add no stray comma. With no document or no queries it
    ''' returns "".
    ''' </summary>
    Public Function GetListOfWorldsAsCSV() As String
        Dim dsq As QueryDesignObjects.DatasetQuery
        Dim RetVal As String = ""
        Dim TempVal As String = ""
        Dim SourceId As String = ""

        Try
            If Not m_Document Is Nothing Then
                If Not m_Document.DatasetArray Is Nothing Then
                    For Each dsq In m_Document.DatasetArray
                        If Not dsq Is Nothing Then
                            If Not dsq.QueryDoc Is Nothing Then
                                ' Only queries bound to the WebService locale are listed; queries
                                ' of any other locale are ignored.
                                If dsq.QueryDoc.SourceBindingLocale = QueryDocument.SourceLocale.WebService Then
                                    If RetVal = "" Then
                                        TempVal = ""
                                    Else
                                        TempVal = ","
                                    End If
                                    SourceId = dsq.QueryDoc.SourceId.ToString
                                    If SourceId Is Nothing Then SourceId = ""
                                    ' Both -1 and 0 are treated as "no source" and left out of the
                                    ' list.
                                    If SourceId = "-1" Then SourceId = ""
                                    If SourceId = "0" Then SourceId = ""

                                    If SourceId.Trim <> "" Then
                                        RetVal = RetVal & TempVal & dsq.QueryDoc.SourceId.ToString
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' For each web-service-bound query this asks the server for its world path, loads that world
    ''' through InitializeWorld, applies the run-as user's profile security, attaches the document
    ''' parameters plus BSAUSER, and stores the built SQL and a connection object on the query. It
    ''' returns Nothing when every query succeeded, otherwise a list of error messages. A parse
    ''' error is recorded and the loop moves on, while an exception ends the loop with its message
    ''' added.
    ''' </summary>
    Public Function RuntimeInitializeQueries(ByVal WebServiceURL As String, ByVal AppSeparator As String, ByVal RunAsUserId As Integer) As ArrayList
        Dim lErrs As New ArrayList

        Dim dsq As QueryDesignObjects.DatasetQuery
        Dim DocXML As String
        Dim DocLogin As String = ""

        Dim ShowGUIErrors As Boolean = True
        Dim ds As System.Data.DataSet = Nothing
        Dim LocaleName As String = "ANSI"
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            ' A missing document is the one error returned as a non-empty list before any server
            ' call.
            If m_Document Is Nothing Then
                lErrs.Add("Dataset document is NULL")
                Return lErrs
            End If
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            For Each dsq In m_Document.DatasetArray
                ' Queries with any other binding locale are left without runtime SQL or
                ' connection.
                If dsq.QueryDoc.SourceBindingLocale = QueryDocument.SourceLocale.WebService Then


                    Dim sw As New Stopwatch
                    sw.Start()
                    ' The reply is XML that the GetWorldPath parser reads using the given
                    ' AppSeparator.
                    DocXML = bsWs.GetWorldPath(dsq.QueryDoc.SourceId, NorteVo.Globals.GenCert("GetWorldPath"))
                    sw.Stop()

                    Dim WorldPath As String = ""
                    Dim ParseObj As New NorteVo.Parsers.GetWorldPath(DocXML, AppSeparator)

                    If ParseObj.ReturnType = Parsers.ReturnTypes.DATARET Then
                        WorldPath = ParseObj.WorldPath
                    Else
                        lErrs.Add(ParseObj.ErrorMessage)
                    End If

                    ' A failed parse leaves WorldPath empty, so the query is skipped after its
                    ' error was recorded above.
                    If WorldPath Is Nothing Then WorldPath = ""
                    If WorldPath.Trim <> "" Then


                        Dim d1 As ERDocument = InitializeWorld(WorldPath, WebServiceURL, AppSeparator)

                        'get the profiles from the server
                        If Not d1 Is Nothing Then
                            ' Profiles are fetched for RunAsUserId, not for CurrentUserId, so a
                            ' scheduled run can apply another user's security.
                            ds = bsWs.GetProfilesForUser(RunAsUserId, NorteVo.Globals.GenCert("GetProfilesForUser"))
                            If Not ds Is Nothing Then
                                dsq.QueryDoc.InitializeUserProfileSecurity(ds)
                            End If

                            dsq.QueryDoc.RuntimeParameters = m_Document.Parameters
                            ' A document with no parameter collection gets an empty one here so
                            ' that BSAUSER can still be added.
                            If dsq.QueryDoc.RuntimeParameters Is Nothing Then dsq.QueryDoc.RuntimeParameters = New BSParametersCollection()

                            'add the BSAUSER element
                            dsq.QueryDoc.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)

                            ' Builds the query's SQL against the loaded world in the "ANSI"
                            ' locale, with GUI error display turned on.
                            DocLogin = dsq.QueryDoc.BuildSQL(d1, True, ShowGUIErrors, LocaleName)
                            dsq.QueryDoc.RuntimeSQL = DocLogin
                            ' ExecuteEnterpriseLocalDataSources and
                            ' ExecuteEnterpriseLocalDataSourcesViaWebService later depend on this
                            ' RuntimeConnectionObj and RuntimeSQL being set.
                            dsq.QueryDoc.RuntimeConnectionObj = d1.GetConnectionObject()
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' An exception stops the remaining queries; the ones handled before it keep their
            ' runtime SQL.
            lErrs.Add(ex.Message)
        Finally
            If Not lErrs Is Nothing Then
                ' An empty list becomes Nothing, so callers must test for Nothing before reading
                ' Count, as CompileScheduledDataset does.
                If lErrs.Count = 0 Then lErrs = Nothing

            End If
        End Try

        Return lErrs

    End Function


    ''' <summary>
    ''' Loads a world definition from the server. A Ping first tells whether the server compresses
    ''' replies; the world XML is then requested with that flag, gunzipped when compressed,
    ''' deserialized with ERDocumentManager and initialized. A parser error reply is thrown with the
    ''' server's message.
    ''' </summary>
    Public Function InitializeWorld(ByVal WorldPath As String, ByVal WebServiceURL As String, ByVal AppSeparator As String) As ERDocument
        Dim ERMgr As ERDocumentManager = New ERDocumentManager()
        Dim bsCompression As NorteVo.SolreVio
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try

            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            Dim sRet As String = bsWs.Ping(NorteVo.Globals.GenCert("Ping"))
            Dim PingObj As New NorteVo.Parsers.Ping(sRet)
            ' The same flag is passed to GetWorld and used below to decide whether to decompress,
            ' so the request and the decoding always agree.
            Dim bCompress As Boolean = PingObj.UseCompression

            Dim ws As String = bsWs.GetWorld(WorldPath, bCompress, NorteVo.Globals.GenCert("GetWorld"))
            Dim sDecomressed As String
            Dim parsObj As New NorteVo.Parsers.GetWorld(ws, AppSeparator)
            Dim DecompressWs As String
            If parsObj.ReturnType = Parsers.ReturnTypes.DATARET Then
                If bCompress = True Then
                    bsCompression = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZip)
                    sDecomressed = bsCompression.DecompressString(parsObj.WorldXML)
                    DecompressWs = sDecomressed
                Else
                    DecompressWs = parsObj.WorldXML
                End If

                ' DeserializeFromText can return Nothing, in which case Nothing is returned
                ' without calling InitializeFromOpen.
                Dim ERDoc As ERDocument = ERMgr.DeserializeFromText(DecompressWs)
                If Not ERDoc Is Nothing Then
                    ERDoc.InitializeFromOpen(Nothing)
                End If
                Return ERDoc
            Else
                Throw New System.Exception(parsObj.ErrorMessage)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Throws when there is no document. Otherwise it synchronizes the serialized members,
    ''' serializes to a memory stream and decodes that stream as UTF-8 through MemoryStreamToText.
    ''' Used to send the document to the server for compiling.
    ''' </summary>
    Public Function SerializeToText() As String
        Dim sRet As String = ""


        ' we Create an XML stream to serialize the object
        If m_Document Is Nothing Then
            Throw New System.Exception("Document is null")
        End If
        Try

            ' Must run before serializing so that the members XmlSerializer writes reflect the
            ' document's current in-memory state.
            m_Document.SyncronizeSerializedMembers()

            Dim XMLMemoryStream As New IO.MemoryStream
            Dim serializer As New XmlSerializer(GetType(DatasetDocument))
            ' XmlSerializer writes UTF-8 when given a Stream, which is why MemoryStreamToText
            ' decodes with UTF-8 and not with m_Encoding.
            serializer.Serialize(XMLMemoryStream, m_Document)
            sRet = MemoryStreamToText(XMLMemoryStream)

        Catch ex As Exception
            Throw ex
        End Try

        Return sRet

    End Function

    ''' <summary>
    ''' Turns XML text back into the current document. The text is encoded to bytes with m_Encoding,
    ''' deserialized, and its serialized members initialized. On any failure the document becomes
    ''' Nothing and the exception is rethrown.
    ''' </summary>
    Public Function DeserializeFromText(ByVal XMLText As String) As DatasetDocument
        Dim enc As System.Text.Encoding
        Dim ms As IO.MemoryStream
        Dim serializer As XmlSerializer = Nothing
        Try
            If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
            If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

            ' A numeric value such as "1252" is used as a code page number; anything else is
            ' looked up as an encoding name.
            If IsNumeric(m_Encoding) Then
                enc = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
            Else
                enc = System.Text.Encoding.GetEncoding(m_Encoding)
            End If

            ms = New IO.MemoryStream(enc.GetBytes(XMLText))
            serializer = New XmlSerializer(GetType(DatasetDocument))
            m_Document = CType(serializer.Deserialize(ms), DatasetDocument)
            ' Only a non-Nothing document is initialized; the same document is also returned to
            ' the caller.
            If m_Document IsNot Nothing Then m_Document.InitializeSerializedMembers()
        Catch ex As Exception
            ' Clears the document so a half-read document is never left in place after a failure.
            m_Document = Nothing
            Throw ex
        Finally

            'reset the resources to null
            serializer = Nothing
        End Try

        Return m_Document

    End Function

    ''' <summary>
    ''' Reads the whole stream from position 0 whatever its current position, and decodes it as
    ''' UTF-8. Nothing returns "". For an empty stream the array is declared with upper bound -1,
    ''' which gives a zero-length array and an empty result.
    ''' </summary>
    Public Function MemoryStreamToText(ByVal ms As System.IO.MemoryStream) As String
        Dim sRet As String = ""
        If ms Is Nothing Then Return ""
        Dim aBytes(CInt(ms.Length - 1)) As Byte
        ms.Position = 0
        ms.Read(aBytes, 0, CInt(ms.Length))
        sRet = System.Text.Encoding.UTF8.GetString(aBytes)
        Return sRet

    End Function

    ''' <summary>
    ''' Reads FileName into Document. The old document and any open stream are cleared first, so a
    ''' failed read leaves Document as Nothing. Returns False when the file could not be opened
    ''' within Timeout seconds; errors are rethrown, and the stream is always closed by the Finally
    ''' block.
    ''' </summary>
    Public Function ReadDatasetDocumentFile() As Boolean
        Dim RetVal As Boolean = False

        ' Clearing first means the Document property never holds a stale document after this call.
        m_Document = Nothing
        Cleanup()


        Try

            ' GetLockedFileHandle throws at once for a missing file, folder or denied access, and
            ' returns False only when the retries run out.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                If Not infile_stream Is Nothing Then
                    Dim sr As StreamReader
                    Dim enc As System.Text.Encoding
                    If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
                    If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

                    If IsNumeric(m_Encoding) Then
                        enc = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
                    Else
                        enc = System.Text.Encoding.GetEncoding(m_Encoding)
                    End If

                    ' The reader decodes with m_Encoding, the same setting
                    ' WriteDatasetDocumentFile uses.
                    sr = New IO.StreamReader(infile_stream, enc)

                    Dim s As New XmlSerializer(GetType(DatasetDocument))
                    m_Document = CType(s.Deserialize(sr), DatasetDocument)
                    If Not m_Document Is Nothing Then
                        Dim dsq As QueryDesignObjects.DatasetQuery
                        ' Initialization runs before the parent links below are set.
                        m_Document.InitializeSerializedMembers()
                        ' Each query is linked back to the document and each query document to its
                        ' query; later methods such as BuildSQL run on these linked objects.
                        For Each dsq In m_Document.DatasetArray
                            dsq.ParentDocument = m_Document
                            dsq.QueryDoc.ParentDocument = dsq
                        Next
                    End If
                    RetVal = True

                Else
                    RetVal = False

                End If
            End If
        Catch ex As Exception
            ' The document is cleared and the stream closed before the exception is passed on to
            ' the caller.
            RetVal = False
            m_Document = Nothing
            Cleanup()
            Throw ex

        Finally
            ' Runs on every path, so the file is never left open after this call returns or
            ' throws.
            Cleanup()
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Writes Document to FileName with m_Encoding, replacing any existing file. It does not
    ''' synchronize the serialized members itself; FileExport does that before calling it. Returns
    ''' False when the file could not be opened in time, and rethrows other errors after closing the
    ''' stream.
    ''' </summary>
    Public Function WriteDatasetDocumentFile() As Boolean
        Dim RetVal As Boolean = False
        Dim tdoc As QueryDesignObjects.TableDesignObject = Nothing
        Dim s As StreamWriter
        Dim enc As System.Text.Encoding

        Try
            Cleanup()

            ' FileMode.Create truncates an existing file, so the old content is lost as soon as
            ' the stream opens.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then
                If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
                If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

                If IsNumeric(m_Encoding) Then
                    enc = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
                Else
                    enc = System.Text.Encoding.GetEncoding(m_Encoding)
                End If

                ' The writer wraps the shared infile_stream, and Cleanup in the Finally block
                ' closes that stream after serializing.
                s = New IO.StreamWriter(infile_stream, enc)

                Dim ser = New XmlSerializer(GetType(DatasetDocument))
                ser.Serialize(s, m_Document)
                RetVal = True
            Else
                RetVal = False

            End If
        Catch ex As Exception
            RetVal = False
            Cleanup()
            Throw ex

        Finally
            Cleanup()
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Opens FileName into infile_stream, retrying once a second; a missing file or folder, or
    ''' denied access, is thrown at once. With Timeout 30 it gives up after 31 failed attempts and
    ''' about 31 seconds, and with Timeout 0 after one attempt. Returns True only when infile_stream
    ''' is open, and the caller must release it through Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

        Dim IsLoop As Boolean = True
        Dim IsGoodToGo As Boolean = False
        Dim i As Integer = 0

        Do While IsLoop = True
            'call to try to get the file
            Try

                ' FileShare.ReadWrite lets other processes keep the file open for reading or
                ' writing while this handle is held.
                infile_stream = New FileStream(m_FileName, fm, fa, FileShare.ReadWrite)

                IsGoodToGo = True
                IsLoop = False
            Catch ex As Exception When TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException OrElse TypeOf ex Is UnauthorizedAccessException
                infile_stream = Nothing
                IsLoop = False
                Throw
            Catch ex As Exception
                infile_stream = Nothing
                IsLoop = True
            Finally
                If IsGoodToGo = False AndAlso IsLoop Then
                    i = i + 1
                    Threading.Thread.Sleep(1000) 'sleep a second
                    If i > m_FileTimeout Then
                        IsLoop = False
                    End If
                Else
                    IsLoop = False
                End If
            End Try
        Loop

        ' A final check so the method reports True only when a stream is actually held.
        If infile_stream Is Nothing Then
            IsGoodToGo = False
        End If

        Return IsGoodToGo
    End Function

    ''' <summary>
    ''' Loads the given file into Document. Errors are shown and not thrown, so on failure Document
    ''' is Nothing.
    ''' </summary>
    Public Sub FileImport(ByVal XMLFileName As String)
        Try
            ' The new name is set before reading, so a later WriteDatasetDocumentFile targets the
            ' imported file.
            m_FileName = XMLFileName
            ReadDatasetDocumentFile()

        Catch ex As Exception

            ' Errors are shown to the user rather than thrown, so callers learn of failure only by
            ' finding Document to be Nothing.
            NorteVo.Globals.bsMessageBox(BrasaZa.Globals.ProcessException(ex, "FileImport"), Buttons.OK, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a target file and saves Document there. Returns True also when the dialog is
    ''' cancelled, and False when the file could not be opened in time or an exception is raised.
    ''' </summary>
    Public Function FileExport() As Boolean
        Dim sRet As String
        Dim f As New System.Windows.Forms.SaveFileDialog
        Dim retVal As Boolean = True
        Try

            ' The dialog defaults to XML files and reopens in the last directory used.
            f.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
            f.FilterIndex = 1
            f.RestoreDirectory = True
            If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                m_FileName = f.FileName
                ' Throws when Document is Nothing; the Catch below turns that into a False result
                ' and a message.
                m_Document.SyncronizeSerializedMembers()

                retVal = WriteDatasetDocumentFile()

            End If

        Catch ex As Exception
            ' Any exception, including a missing document, gives False after the message is shown.
            retVal = False
            sRet = BrasaZa.Globals.ProcessException(ex, "FileExport")
            NorteVo.Globals.bsMessageBox(sRet, Buttons.OK, MsgBoxStyle.Information, "Error")

        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Writes sOutput to sFile, replacing any existing file, with FileShare.None so no other handle
    ''' can open it during the write. StreamWriter's default UTF-8 encoding is used. Returns True or
    ''' throws.
    ''' </summary>
    Public Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
        Dim fStrm As FileStream = Nothing
        Dim sWrt As StreamWriter = Nothing

        Try

            fStrm = New FileStream(sFile, FileMode.Create, FileAccess.Write, FileShare.None)

            sWrt = New StreamWriter(fStrm)
            sWrt.Write(sOutput)
            sWrt.Flush()
        Catch ex As Exception
            Throw ex

        Finally
            ' The writer is closed before its underlying stream so its buffer is written out
            ' first.
            If Not sWrt Is Nothing Then
                sWrt.Close()
                sWrt = Nothing
            End If

            If Not fStrm Is Nothing Then
                fStrm.Close()
                fStrm = Nothing
            End If

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns the whole text of sFile, throwing its own "File not found" exception for a missing
    ''' file before opening it. StreamReader's default decoding is used, which follows a byte-order
    ''' mark when present.
    ''' </summary>
    Public Function ReadTextFile(ByVal sFile As String) As String
        Dim sRead As String
        Dim fStrm As FileStream = Nothing
        Dim sRead1 As StreamReader = Nothing
        sRead = ""

        sRead = ""
        If Not System.IO.File.Exists(sFile) Then
            Throw New System.Exception("File not found [" & sFile & "]")
        End If

        Try
            ' FileShare.Read lets others read the file while it is open here but blocks writers.
            fStrm = New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            sRead1 = New StreamReader(fStrm)
            sRead = sRead1.ReadToEnd

        Catch ex As Exception
            Throw ex
        Finally
            If Not sRead1 Is Nothing Then
                sRead1.Close()
                sRead1 = Nothing
            End If

            If Not fStrm Is Nothing Then
                fStrm.Close()
                fStrm = Nothing
            End If

        End Try

        Return sRead

    End Function

    ''' <summary>
    ''' Formats an exception as its message, the first inner exception's message in brackets on the
    ''' next line, then a blank line and the stack trace. Only one level of inner exception is
    ''' shown; Nothing gives "".
    ''' </summary>
    Public Shared Function ParseException(ByVal Ex As Exception) As String
        Dim lf As String = ControlChars.CrLf
        Dim RetVal As String = ""
        If Ex Is Nothing Then Return ""

        If Not Ex.Message Is Nothing Then
            RetVal = Ex.Message
        End If

        ' For a message "Timeout" with inner message "Socket closed" this adds a line reading "
        ' [Socket closed]".
        If Not Ex.InnerException Is Nothing Then
            RetVal = RetVal & lf & " [" & Ex.InnerException.Message & "]"
        End If

        If Not Ex.StackTrace Is Nothing Then
            RetVal = RetVal & lf & lf & Ex.StackTrace
        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Closes and releases the shared document file stream. Errors while closing are ignored, and
    ''' the field is always reset to Nothing, so calling it again is a no-op.
    ''' </summary>
    Public Sub Cleanup()

        If Not infile_stream Is Nothing Then
            Try
                infile_stream.Close()
                infile_stream.Dispose()
            Catch
            Finally
                ' Resetting here lets GetLockedFileHandle and the read and write methods test the
                ' field for Nothing to know whether a stream is held.
                infile_stream = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Starts a run and returns before it finishes; results arrive only through the class events.
    ''' With server data sources the document is compiled into a job on the server, and the job's
    ''' file paths are stored for polling, download and cleanup. Without them a worker is started at
    ''' once that only loads local data sources. Exceptions are reported through
    ''' DatasetExceptionEvent, not thrown.
    ''' </summary>
    Public Sub ExecuteDataset(ByVal JobName As String, ByVal ReportId As Integer, ByVal RunAsUserId As Integer)
        Dim CRO As PelreTo.PririRia.CompilationReturnObject
        'compile the treeobject
        Dim bsCompObj As LanreVex.CompilationReturnObject
        Dim DocXML As String = ""

        Dim ErrCol As ArrayList = Nothing
        Dim oStringBuild As String = ""
        Dim IsLoop As Boolean = False
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim lf As String = ControlChars.CrLf
        Dim retVal As String = ""

        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            ' Clears the previous run's statistics so AddOrUpdateStatistics starts a new
            ' collection for this run.
            m_LastRunZENTAVIOJobStatistics = Nothing
            IsLoop = False
            If IsLoop = False Then
                ' The server is only involved when the document has server data sources; otherwise
                ' the Else branch runs local sources only.
                If m_Document.GetNumberOfServerDataSources > 0 Then
                    ' BSAUSER is added to the document parameters before serializing, so the
                    ' compiled job receives the current user name.
                    m_Document.Parameters.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)
                    'retrieve the document XML
                    DocXML = SerializeToText()
                    Dim Ping As Boolean = True

                    'open or create the logical ZENTAVIO Job file
                    If Ping = True Then
                        ' Job names go to the server with punctuation, spaces and underscores
                        ' removed; see StripSpecialCharsFromJobName.
                        JobName = StripSpecialCharsFromJobName(JobName)

                        RaiseEvent UpdateProgress("Compiling Integration Server Job...", False)
                        ' Cleared before the worker starts so a cancel from an earlier run cannot
                        ' send this run down the cancellation path.
                        m_CancelRunRequested = False
                        'compile the job - JobId will be set on the object
                        bsCompObj = bsWs.zentavioCompileDatasetJob(DocXML, _
                                                                JobName, _
                                                                True, _
                                                                LanreVex.CompileToLocations.CACHE, _
                                                                "", _
                                                                "", _
                                                                0, _
                                                                0, _
                                                                NorteVo.Globals.GenCert("zentavioCompileDatasetJob"))

                        ' This compile call targets the CACHE location with the True flag and
                        ' empty user, owner and ids, unlike CompileScheduledDataset, which passes
                        ' False and the caller's location and ids.
                        If Not bsCompObj Is Nothing Then
                            ' The web-service result is converted to the local
                            ' CompilationReturnObject type before its errors and file paths are
                            ' read.
                            CRO = ConvertCompilationReturnObject(bsCompObj)
                            retVal = "Status: " & CRO.Status & lf & lf

                            ' Any entry in CompileErrors, warning or not, stops the run here; no
                            ' worker is started, so no completion event follows the
                            ' CompilerErrorEvent.
                            If CRO.CompileErrors.Count > 0 Then
                                RaiseEvent CompilerErrorEvent(CRO)
                            Else
                                ' These paths are copied before the worker starts because DoWork
                                ' and the completed handler read them from the fields.
                                m_JobEXEFile = CRO.JobEXEFile
                                m_JobVBFile = CRO.JobVBFile
                                m_JobControlFile = CRO.JobControlFile
                                m_JobStatusFile = CRO.JobStatusFile

                                m_JobParamFile = CRO.JobParamFile
                                m_JobStatisticsFile = CRO.JobStatisticsFile
                                m_JobLogFile = CRO.JobLogFile
                                m_JobLastLogFile = CRO.JobLastLogFile
                                m_JobBaseDirectory = CRO.JobBaseDirectory

                                'DataCache properties
                                m_JobCacheDbFile = CRO.JobCacheDbFile

                                ' For "NO" the state becomes "NO" with PID "0"; for "RUNNING:4120"
                                ' it splits into state "RUNNING" and PID "4120"; text without
                                ' exactly one colon goes whole into JobRunning and leaves PID
                                ' unchanged. A Nothing value leaves both untouched.
                                m_IsJobRunning = CRO.IsJobRunning
                                If Not m_IsJobRunning Is Nothing Then
                                    If m_IsJobRunning = "NO" Then
                                        m_JobRunning = "NO"
                                        m_PID = "0"
                                    Else
                                        ' Exactly one colon gives upper bound 1 and a state/PID
                                        ' pair; any other count keeps the raw text.
                                        Dim sValues() As String = m_IsJobRunning.Split(":"c)
                                        If sValues.GetUpperBound(0) = 1 Then
                                            m_JobRunning = sValues(0)
                                            m_PID = sValues(1)

                                        Else
                                            m_JobRunning = m_IsJobRunning
                                        End If
                                    End If

                                End If
                                RaiseEvent UpdateProgress("Running...", True)

                                'run the job in the background
                                RunStatusThreadWorker = New System.ComponentModel.BackgroundWorker
                                ' Needed so CancelExecuteDataset can call CancelAsync on this
                                ' worker.
                                RunStatusThreadWorker.WorkerSupportsCancellation = True
                                ' DoWork polls the server job status, and the completed handler
                                ' downloads and assembles the results once polling ends.
                                AddHandler RunStatusThreadWorker.DoWork, AddressOf RunStatusThreadWorkerDoWork
                                AddHandler RunStatusThreadWorker.RunWorkerCompleted, AddressOf RunStatusThreadWorkerWorkCompleted

                                ' DoWork runs on a thread-pool thread, so handlers of events
                                ' raised from it run off the calling thread.
                                RunStatusThreadWorker.RunWorkerAsync()
                            End If
                        Else

                            ' A Nothing compile result is reported as an exception event and no
                            ' worker is started.
                            RaiseEvent DatasetExceptionEvent(New System.Exception("Compiliation return object is null"))
                        End If

                    Else
                        RaiseEvent DatasetExceptionEvent(New System.Exception("Unable to connect to BlueSky Integration Studio Server"))
                    End If
                Else

                    'there are no Integration Server datasources, so bypass the server execution code
                    'and just run the local datasources code
                    RunStatusThreadWorker = New System.ComponentModel.BackgroundWorker
                    ' In the local-only case DoWork finds no server data sources and returns at
                    ' once, so the completed handler does all the work.
                    AddHandler RunStatusThreadWorker.DoWork, AddressOf RunStatusThreadWorkerDoWork
                    AddHandler RunStatusThreadWorker.RunWorkerCompleted, AddressOf RunStatusThreadWorkerWorkCompleted

                    RunStatusThreadWorker.RunWorkerAsync()
                End If

            End If

        Catch ex As Exception
            ' Only the message is kept; the original exception type and stack trace are not passed
            ' on.
            RaiseEvent DatasetExceptionEvent(New System.Exception(ex.Message))
        Finally
            ' The proxy is released here because the worker and its completed handler each create
            ' their own.
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Cancels a run in progress. Only when the worker is busy does it set the cancel flag, ask the
    ''' server to stop the job named by the control file, show any server error text, and call
    ''' CancelAsync. The completed handler then takes the cleanup path instead of downloading
    ''' results. All errors are swallowed.
    ''' </summary>
    Public Sub CancelExecuteDataset()
        Dim IsError As Boolean = False
        Dim ErrString As String = ""
        Dim IsGood As Boolean = True
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        ' if the background thread worker is still running,
        ' then ask it to cancel, and wait.
        Try
            If Not RunStatusThreadWorker Is Nothing Then
                ' When no run is in progress nothing happens, and m_CancelRunRequested is left
                ' unchanged.
                If RunStatusThreadWorker.IsBusy = True Then
                    Try
                        bsWs = New NorteVo.LanreVex.LanreVexWebServices
                        bsWs.Url = m_WebServiceURL
                        bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

                        ' Set before contacting the server so the completed handler sees the
                        ' cancel even when the stop request fails.
                        m_CancelRunRequested = True
                        RaiseEvent UpdateProgress("Cancel request being submitted...", True)
                        ' Stops the job through its control file and base directory from the
                        ' compile result; ErrString receives any server-side error text.
                        IsGood = bsWs.zentavioStopJobInFile(m_JobControlFile, m_JobBaseDirectory, ErrString, NorteVo.Globals.GenCert("zentavioStopJobInFile"))
                        If ErrString Is Nothing Then ErrString = ""
                        If ErrString.Trim <> "" Then
                            NorteVo.Globals.bsMessageBox(ErrString, Buttons.OK, MsgBoxStyle.Information, "Error")
                        End If

                    Catch ex As Exception
                        'eat error, cant do anything about it now
                    Finally
                        ' The Finally block makes CancelAsync run even when the stop request
                        ' throws, so the polling loop still exits on its next pass.
                        RaiseEvent UpdateProgress("Cancel pending...", True)
                        ' DoWork checks CancellationPending before each one-second sleep, so
                        ' polling ends within about a second of this call.
                        RunStatusThreadWorker.CancelAsync()
                    End Try
                End If
            End If
        Catch ex As Exception
        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Compiles the document into a scheduled job on the server without running it. The steps run
    ''' in order: validate the joins, build runtime SQL for each web-service query, serialize,
    ''' compile to the chosen location, and store the job file paths. Returns True on success; on
    ''' failure Errors holds the text, except when ShowErrors is True and compiler errors were shown
    ''' in a dialog instead.
    ''' </summary>
    Public Function CompileScheduledDataset(ByVal ReportId As Integer, ByVal JobName As String, ByVal OwnerName As String, ByVal UserName As String, ByVal RunAsUserId As Integer, ByVal WebServiceURL As String, ByVal AppSeparator As String, ByVal ShowErrors As Boolean, ByRef Errors As String, ByVal ShowGUIErrors As Boolean, ByVal CompileToLocation As BeldeTia.LorsaBex.VISServer.CompileToLocations) As Boolean
        Dim RetVal As Boolean = True

        Dim CompileTo As NorteVo.LanreVex.CompileToLocations

        Dim CRO As PelreTo.PririRia.CompilationReturnObject

        'compile the treeobject
        Dim bsCompObj As LanreVex.CompilationReturnObject
        Dim DocXML As String
        Dim IsGoodSoFar As Boolean = False
        Dim lf As String = ControlChars.CrLf
        Dim ErrCol As ArrayList = Nothing
        Dim oStringBuild As String = ""
        Dim IsGood As Boolean = True
        Dim oErr As String = ""
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try

            ' Maps the caller's location enum to the web service's matching value; only CACHE,
            ' SCHEDULED and SHAREDSCHEDULED are handled.
            Select Case CompileToLocation
                Case BeldeTia.LorsaBex.VISServer.CompileToLocations.CACHE
                    CompileTo = LanreVex.CompileToLocations.CACHE
                Case BeldeTia.LorsaBex.VISServer.CompileToLocations.SCHEDULED
                    CompileTo = LanreVex.CompileToLocations.SCHEDULED
                Case BeldeTia.LorsaBex.VISServer.CompileToLocations.SHAREDSCHEDULED
                    CompileTo = LanreVex.CompileToLocations.SHAREDSCHEDULED
            End Select

            Errors = ""
            ' Set before RuntimeInitializeQueries, which sends m_CurrentUserName as BSAUSER, so
            ' the scheduled job carries UserName.
            m_CurrentUserId = RunAsUserId
            m_CurrentUserName = UserName

            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            m_LastRunZENTAVIOJobStatistics = Nothing

            If Not IsGoodSoFar Then

                IsGood = True

                If IsGood = True Then
                    RaiseEvent UpdateProgress("Validating for runtime...", False)
                    ' ValidateForRuntime returns an empty list for documents with one query or
                    ' none, so only multi-query documents can fail here.
                    Dim lObjects As ArrayList = ValidateForRuntime()
                    If lObjects Is Nothing Then lObjects = New ArrayList
                    ' Validation messages are joined with CRLF, blank ones dropped, and the method
                    ' returns False before any server call is made.
                    If lObjects.Count > 0 Then
                        oStringBuild = ""
                        Dim o1 As String = ""
                        For Each o1 In lObjects
                            If o1 Is Nothing Then o1 = ""
                            If o1.Trim <> "" Then
                                oStringBuild = oStringBuild & o1 & ControlChars.CrLf
                            End If
                        Next
                        Errors = oStringBuild
                        RaiseEvent UpdateProgress("", False)
                        RetVal = False
                        Return RetVal
                    End If

                    RaiseEvent UpdateProgress("Initializing runtime queries...", False)
                    ' Uses the WebServiceURL parameter, while the compile call below uses
                    ' m_WebServiceURL; the two must point at the same server.
                    ErrCol = RuntimeInitializeQueries(WebServiceURL, AppSeparator, RunAsUserId)
                    ' RuntimeInitializeQueries returns Nothing on success, so both the Nothing
                    ' test and the count are needed.
                    If Not ErrCol Is Nothing AndAlso ErrCol.Count > 0 Then
                        'set this flag to true so on the next
                        'time through this it will skip this block
                        IsGoodSoFar = True

                        oStringBuild = ""
                        For Each oErr In ErrCol
                            oStringBuild = oStringBuild & oErr & ControlChars.CrLf
                        Next
                        Errors = oStringBuild
                        RaiseEvent UpdateProgress("", False)
                        RetVal = False
                        Return RetVal
                    End If

                    RaiseEvent UpdateProgress("Serializing...", False)

                    ' Serialized only after RuntimeInitializeQueries has set each query's runtime
                    ' SQL, connection and parameters.
                    DocXML = SerializeToText()

                    JobName = StripSpecialCharsFromJobName(JobName)

                    RaiseEvent UpdateProgress("Compiling BlueSky Integration Studio Job", False)
                    ' Unlike ExecuteDataset, this passes False, the mapped location, the user and
                    ' owner names, the report id and the run-as user id.
                    bsCompObj = bsWs.zentavioCompileDatasetJob(DocXML, JobName, False, CompileTo, UserName, OwnerName, ReportId, RunAsUserId, NorteVo.Globals.GenCert("zentavioCompileDatasetJob"))
                    If Not bsCompObj Is Nothing Then
                        CRO = ConvertCompilationReturnObject(bsCompObj)
                        oStringBuild = "Status: " & CRO.Status & lf & lf

                        ' Any entry in CompileErrors counts here, but the error text built below
                        ' lists only non-warning entries.
                        If CRO.CompileErrors.Count > 0 Then
                            IsGood = False
                            ' With ShowErrors the errors go to a dialog and Errors is left blank;
                            ' otherwise they are returned as text, one "message[Line: n]" per
                            ' line.
                            If ShowErrors = True Then
                                Errors = "" 'if they are showing the gui errors, just set this to blank
                                ShowCompilerErrors(CRO)
                            Else
                                Errors = GetCompilerErrors(CRO)
                            End If
                        Else
                            ' These paths are kept on the manager after compiling, as in
                            ' ExecuteDataset.
                            m_JobEXEFile = CRO.JobEXEFile
                            m_JobVBFile = CRO.JobVBFile
                            m_JobControlFile = CRO.JobControlFile
                            m_JobStatusFile = CRO.JobStatusFile

                            m_JobParamFile = CRO.JobParamFile
                            m_JobStatisticsFile = CRO.JobStatisticsFile
                            m_JobLogFile = CRO.JobLogFile
                            m_JobLastLogFile = CRO.JobLastLogFile
                            m_JobBaseDirectory = CRO.JobBaseDirectory

                            'DataCache properties
                            m_JobCacheDbFile = CRO.JobCacheDbFile

                            m_IsJobRunning = CRO.IsJobRunning
                        End If
                    Else
                        ' A Nothing compile result fails the call, and the message box is shown
                        ' only when ShowGUIErrors is set.
                        IsGood = False
                        Errors = "Compiliation return object is null"
                        If ShowGUIErrors = True Then
                            NorteVo.Globals.bsMessageBox(Errors, Buttons.OK, MsgBoxStyle.Information, "Error")
                        End If

                    End If
                Else
                    IsGood = False
                    Errors = "Unable to connect to BlueSky Integration Studio Server"
                    If ShowGUIErrors = True Then
                        NorteVo.Globals.bsMessageBox(Errors, Buttons.OK, MsgBoxStyle.Information, "Error")
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception gives False with its message in Errors, and is shown only when
            ' ShowGUIErrors is set.
            RaiseEvent UpdateProgress("", False)
            IsGood = False
            Errors = ex.Message
            If ShowGUIErrors = True Then
                NorteVo.Globals.bsMessageBox(Errors, Buttons.OK, MsgBoxStyle.Information, "Error")
            End If
        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
            ' Clears the progress text on every exit path, including the early validation returns.
            RaiseEvent UpdateProgress("", False)

        End Try

        Return IsGood

    End Function


    ''' <summary>
    ''' Asks the server whether the named workbook is scheduled, as kind "DATASET" for Owner. The
    ''' server fills LastUpdatedDate through the ByRef argument; a blank CacheDBFileOptional is sent
    ''' as "". Server error text is shown in a message box, and exceptions are rethrown.
    ''' </summary>
    Public Function IsScheduled(ByVal WorkbookName As String, _
                                    ByVal Owner As String, _
                                    ByVal ShowZENTAVIOConnectErrorMsg As Boolean, _
                                    ByVal CacheDBFileOptional As String, _
                                    ByRef LastUpdatedDate As String) As Boolean
        Dim RetVal As Boolean = False

        Dim Errs As String = ""
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            Dim Ping As Boolean = True
            If Ping = True Then
                RaiseEvent UpdateProgress("Getting Schedule...", False)
                ' A Nothing cache path is sent to the server as an empty string.
                If CacheDBFileOptional Is Nothing Then CacheDBFileOptional = ""

                RetVal = bsWs.zentavioIsScheduledEx(WorkbookName, _
                                                "DATASET", _
                                                Owner, _
                                                Errs, _
                                                CacheDBFileOptional, _
                                                LastUpdatedDate, NorteVo.Globals.GenCert("zentavioIsScheduledEx"))

                If Errs Is Nothing Then Errs = ""
                ' Only non-blank error text from the server is shown.
                If Errs.Trim = "" Then
                Else
                    NorteVo.Globals.bsMessageBox(Errs, Buttons.OK, MsgBoxStyle.Information, "Error")
                End If

            Else
                If ShowZENTAVIOConnectErrorMsg = True Then
                    RaiseEvent UpdateProgress("", False)
                    NorteVo.Globals.bsMessageBox("Unable to connect to BlueSky Integration Studio" & ControlChars.CrLf & "Please verify the server is running, or that the user name and password is correct", Buttons.OK, MsgBoxStyle.Exclamation, "Error")
                End If
            End If


        Catch ex As Exception
            RaiseEvent UpdateProgress("", False)
            RetVal = False
            ' The progress text is cleared before the exception reaches the caller.
            Throw ex
        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
            RaiseEvent UpdateProgress("", False)

        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Returns the server's formatted last-write time of sFileName, or "" when the server returns
    ''' Nothing. Exceptions are rethrown.
    ''' </summary>
    Public Function FileGetLastWriteDateAsString(ByVal sFileName As String, ByVal ShowZENTAVIOConnectErrorMsg As Boolean) As String
        Dim RetVal As String = ""

        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            ' The server does the formatting; this method only passes on its text.
            RetVal = bsWs.zentavioGetFileLastWriteDateAsFormattedString(sFileName, NorteVo.Globals.GenCert("zentavioGetFileLastWriteDateAsFormattedString"))
            If RetVal Is Nothing Then RetVal = ""

        Catch ex As Exception
            RetVal = ""
            Throw ex
        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Returns the server's last-write time of sFileName as a DateTime. Any error text from the
    ''' server is shown to the user, but the date returned by the call is still passed on.
    ''' </summary>
    Public Function FileGetLastWriteDateAsDate(ByVal sFileName As String, ByVal ShowZENTAVIOConnectErrorMsg As Boolean) As DateTime
        Dim RetVal As DateTime = Nothing

        Dim Errs As String = ""
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            RetVal = bsWs.zentavioGetFileLastWriteDateAsDate(sFileName, Errs, NorteVo.Globals.GenCert("zentavioGetFileLastWriteDateAsDate"))
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                NorteVo.Globals.bsMessageBox(Errs, Buttons.OK, MsgBoxStyle.Information, "Error")
            End If
        Catch ex As Exception
            Throw ex

        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

        Return RetVal

    End Function

    Public Function GetScheduledDatabasePath(ByVal WorkbookName As String, ByVal OwnerName As String, ByVal UserName As String, ByVal SharedFlag As Boolean) As String

        Dim sPath As String = ""
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            sPath = bsWs.zentavioGetScheduledOlapWorkingPath(NorteVo.Globals.GenCert("zentavioGetScheduledOlapWorkingPath"))

            ' Adds the trailing backslash so the folder parts below can be appended directly.
            If sPath(sPath.Length - 1) <> "\" Then sPath = sPath & "\"


            ' The workbook name is stripped in the same way as job names at compile time, so both
            ' sides agree on the folder name.
            If SharedFlag = False Then
                sPath = sPath & UserName & "\" & StripSpecialCharsFromJobName(WorkbookName) & "\"
            Else
                sPath = sPath & "SharedOlapReports\" & UserName & "\" & OwnerName & "\" & StripSpecialCharsFromJobName(WorkbookName) & "\"
            End If

        Catch ex As Exception
            sPath = ""
            Throw ex

        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

        Return sPath

    End Function

    ''' <summary>
    ''' Fetches the last scheduled result of a workbook. It prepares the local cache folder, finds
    ''' the server folder through GetScheduledDatabasePath, and stops with messages when CACHE.DB is
    ''' not there. Otherwise it downloads and unzips CACHE.DB, reads the job log, and loads local
    ''' data sources into the cache, recording problems as log events. Errors other than those
    ''' caught inside are rethrown.
    ''' </summary>
    Public Function DownloadScheduledDatabase(ByVal WorkbookName As String, ByVal OwnerName As String, ByVal UserName As String, ByVal ShowMsgOnNotExists As Boolean, ByVal SharedFlag As Boolean) As Boolean

        Dim RetVal As Boolean = False
        Dim sBytes() As Byte
        Dim Errs As String = ""
        Dim LogErrs As String = ""
        Dim toms As MemoryStream
        Dim lf As String = ControlChars.CrLf

        Dim fz As FastZip

        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        LogErrs = ""

        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            ' The fallback cache folder is a Temp folder under the application base directory,
            ' created when missing.
            Dim sTempPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            If sTempPath(sTempPath.Length - 1) <> "\" Then sTempPath = sTempPath & "\"
            sTempPath = sTempPath & "Temp\"
            If Not System.IO.Directory.Exists(sTempPath) Then
                System.IO.Directory.CreateDirectory(sTempPath)
            End If

            ' A Nothing or blank LocalCacheFilePath is replaced with the Temp folder, so every
            ' later path has a folder part.
            If m_LocalCacheFilePath Is Nothing Then m_LocalCacheFilePath = ""
            If m_LocalCacheFilePath.Trim = "" Then
                m_LocalCacheFilePath = sTempPath
            End If

            ' Failure to create a custom cache folder is ignored here; it shows up later when
            ' files are written into it.
            Try
                If System.IO.Directory.Exists(m_LocalCacheFilePath) = False Then
                    Directory.CreateDirectory(m_LocalCacheFilePath)
                End If
            Catch ex1 As Exception
                'catch empty exception, otherwise the app could hang here
            End Try

            Dim ping As Boolean = True
            If ping = True Then
                'build out the files stored in the scheme for dataset scheduling
                'CACHE.DB
                'LastLog.crf
                'ZENTAVIODatasetJobStats.crf

                Dim sFilePath As String = GetScheduledDatabasePath(WorkbookName, OwnerName, UserName, SharedFlag)
                ' The log and statistics paths now point at the scheduled folder, so later log
                ' reads use the scheduled job's files.
                m_JobLogFile = sFilePath & "LastLog.crf"
                m_JobStatisticsFile = sFilePath & "ZENTAVIODatasetJobStats.crf"
                ' Whether CACHE.DB exists on the server decides between the message-only path and
                ' the download path.
                If bsWs.zentavioDoesFileExist(sFilePath & "CACHE.DB", LogErrs, NorteVo.Globals.GenCert("zentavioDoesFileExist")) = False Then
                    If LogErrs Is Nothing Then LogErrs = ""
                    If LogErrs.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox(LogErrs, Buttons.OK, MsgBoxStyle.Information, "Error")
                    End If
                    ' ShowMsgOnNotExists controls only this notice; server error text from the
                    ' existence check is shown regardless.
                    If ShowMsgOnNotExists = True Then
                        NorteVo.Globals.bsMessageBox("File does not exist." & lf & lf & "The scheduler has not built the file yet, the most recent cached version will be opened instead, or you can click the Run button to refresh the Workbook with the latest data.", Buttons.OK, MsgBoxStyle.Exclamation, "Information")
                    End If

                Else
                    LogErrs = ""

                    ' Returns the file as a compressed byte array; Nothing means no updated cache
                    ' database was produced.
                    sBytes = bsWs.zentavioDownloadCompressedFile(sFilePath & "CACHE.DB", sFilePath, LogErrs, NorteVo.Globals.GenCert("zentavioDownloadCompressedFile"))
                    If LogErrs Is Nothing Then LogErrs = ""
                    If LogErrs.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox(LogErrs, Buttons.OK, MsgBoxStyle.Information, "Error")
                    End If

                    'if the sBytes is null, then either the server didnt update the cache
                    'database file (or it did and didnt find any data)
                    toms = Nothing
                    If Not sBytes Is Nothing Then
                        toms = New MemoryStream(sBytes)
                    End If
                    ' Continues when data arrived or the document has local sources to add;
                    ' otherwise only the log is read in the Else branch.
                    If (toms Is Nothing = False) Or (m_Document.GetNumberOfLocalDataSources > 0) Then
                        If Not toms Is Nothing Then

                            ' The downloaded bytes are written to CACHE.BSZ and unzipped from
                            ' there, since FastZip extracts from a file path.
                            DumpMemoryStreamToFile(m_LocalCacheFilePath & "CACHE.BSZ", toms)
                            If System.IO.File.Exists(m_LocalCacheFilePath & "CACHE.BSZ") Then
                                ' Checks the file because DumpMemoryStreamToFile swallows write
                                ' errors.
                                fz = New FastZip
                                fz.RestoreDateTimeOnExtract = True
                                fz.CreateEmptyDirectories = False
                                fz.Password = "ZIP_PASSWORD_PLACEHOLDER"
                                ' Only entries matching the "CACHE.DB" filter are extracted into
                                ' the cache folder, using the password set on the FastZip object.
                                fz.ExtractZip(m_LocalCacheFilePath & "CACHE.BSZ", m_LocalCacheFilePath, "CACHE.DB")
                                fz = Nothing

                            End If

                        End If


                        ' get the last log
                        Try
                            ' Starts from an empty collection, so a failed log read leaves no
                            ' events from an earlier run.
                            m_LastRunZENTAVIOLogEvents = New LogEventCollection
                            LogErrs = ""
                            ' The log is read only when the server reports the file exists; any
                            ' error inside this block is swallowed.
                            If bsWs.zentavioDoesFileExist(m_JobLogFile, LogErrs, NorteVo.Globals.GenCert("zentavioDoesFileExist")) Then
                                Dim bsLogEvents() As LanreVex.LogEvent = bsWs.zentavioGetJobLogEventsInFile(m_JobLogFile, "ZENTAVIODatasetJob", LogErrs, NorteVo.Globals.GenCert("zentavioGetJobLogEventsInFile"))
                                ' Converts the web-service events to the local LogEvent type
                                ' before their messages are rewritten below.
                                m_LastRunZENTAVIOLogEvents = ConvertZENTAVIOLogArray(bsLogEvents)
                                Dim le1 As LogEvent
                                For Each le1 In m_LastRunZENTAVIOLogEvents
                                    If Not le1 Is Nothing Then
                                        If Not le1.LogEventMessage Is Nothing Then
                                            ' Every occurrence of "SQLite" in the messages is
                                            ' replaced with the display name used elsewhere in
                                            ' this class.
                                            le1.LogEventMessage = le1.LogEventMessage.Replace("SQLite", "BlueSky Cube")
                                        End If
                                    End If
                                Next
                            End If

                        Catch ex As Exception
                            'dont throw it here

                        End Try


                        Try
                            ' Records a "NO DATA RETURNED" error event when nothing was downloaded
                            ' even though the document has server sources.
                            If toms Is Nothing And m_Document.GetNumberOfServerDataSources > 0 Then
                                Dim le As New BeldeTia.LorsaBex.LogEvent
                                le.LogEventDateString = Now.Date.ToShortDateString
                                le.LogEventDateTime = Now
                                le.LogEventMessage = "NO DATA RETURNED" & lf & "The server process returned no data from any of the queries"
                                le.LogEventPID = 0
                                le.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.ERROR
                                If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                                    m_LastRunZENTAVIOLogEvents.Add(le)
                                Else
                                    m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                    m_LastRunZENTAVIOLogEvents.Add(le)
                                End If
                            End If
                        Catch ex As Exception
                            'eat it
                        End Try

                        'now we will build out the connection points from the local datasources
                        'into the database to create a new authoritative dataset
                        If m_Document.GetNumberOfLocalDataSources > 0 Then
                            ' Local sources are loaded into the CACHE.DB just extracted, so their
                            ' tables sit beside the server data; their errors become one ERROR log
                            ' event.
                            ExecuteLocalDataSources(m_LocalCacheFilePath & "CACHE.DB", Errs)
                            If Errs Is Nothing Then Errs = ""
                            If Errs.Trim <> "" Then
                                Dim lev As New BeldeTia.LorsaBex.LogEvent
                                lev.LogEventDateString = Now.Date.ToShortDateString
                                lev.LogEventDateTime = Now
                                lev.LogEventMessage = Errs.Replace("SQLite", "BlueSky Cube")
                                lev.LogEventPID = 0
                                lev.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.ERROR
                                If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                                    m_LastRunZENTAVIOLogEvents.Add(lev)
                                Else
                                    m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                    m_LastRunZENTAVIOLogEvents.Add(lev)
                                End If
                            End If

                        End If

                    Else

                        ' get the last log
                        Try
                            ' Nothing was downloaded and there are no local sources, so only the
                            ' log is read.
                            m_LastRunZENTAVIOLogEvents = New LogEventCollection
                            LogErrs = ""
                            If bsWs.zentavioDoesFileExist(m_JobLogFile, LogErrs, NorteVo.Globals.GenCert("zentavioDoesFileExist")) Then
                                Dim bsLogEvents() As LanreVex.LogEvent = bsWs.zentavioGetJobLogEventsInFile(m_JobLogFile, "ZENTAVIODatasetJob", LogErrs, NorteVo.Globals.GenCert("zentavioGetJobLogEventsInFile"))
                                m_LastRunZENTAVIOLogEvents = ConvertZENTAVIOLogArray(bsLogEvents)
                                Dim le1 As LogEvent
                                For Each le1 In m_LastRunZENTAVIOLogEvents
                                    If Not le1 Is Nothing Then
                                        If Not le1.LogEventMessage Is Nothing Then
                                            le1.LogEventMessage = le1.LogEventMessage.Replace("SQLite", "BlueSky Cube")
                                        End If
                                    End If
                                Next
                            End If

                        Catch ex As Exception
                            'dont throw it here

                        End Try

                    End If

                End If

            End If

        Catch ex As Exception
            Throw ex

        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If

        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Shows the non-warning compiler errors in one message box, one "text[Line: n]" per line;
    ''' shows nothing when there are only warnings.
    ''' </summary>
    Private Sub ShowCompilerErrors(ByVal cro As PelreTo.PririRia.CompilationReturnObject)
        Dim ce As PelreTo.PririRia.CRCompilerError = Nothing
        Dim sRet As String = ""
        Dim lf As String = ControlChars.CrLf
        For Each ce In cro.CompileErrors
            ' Warnings are left out, so a result holding only warnings produces no dialog.
            If ce.IsWarning = False Then
                sRet = sRet & ce.ErrorText & "[Line: " & ce.Line.ToString & "]" & lf
            End If
        Next

        If sRet.Trim <> "" Then NorteVo.Globals.bsMessageBox(sRet, Buttons.OK, MsgBoxStyle.Information, "Error")

    End Sub

    ''' <summary>
    ''' Returns the same text as ShowCompilerErrors, for example "Name 'x' is not declared[Line:
    ''' 42]" followed by CRLF, and "" when there are only warnings or reading the errors throws.
    ''' </summary>
    Private Function GetCompilerErrors(ByVal cro As PelreTo.PririRia.CompilationReturnObject) As String
        Dim ce As PelreTo.PririRia.CRCompilerError = Nothing
        Dim sRet As String = ""
        Dim lf As String = ControlChars.CrLf
        Try

            For Each ce In cro.CompileErrors
                If ce.IsWarning = False Then
                    sRet = sRet & ce.ErrorText & "[Line: " & ce.Line.ToString & "]" & lf
                End If
            Next

        Catch ex As Exception

        End Try
        Return sRet

    End Function


    ''' <summary>
    ''' Removes every listed character (punctuation, brackets, space, backslash, hyphen and
    ''' underscore) from a job or workbook name. For "Q1 Sales-2.v" it returns "Q1Sales2v". Letters
    ''' and digits are kept.
    ''' </summary>
    Private Function StripSpecialCharsFromJobName(ByVal str As String) As String
        Dim replacePatterns() As String = {".", ",", "<", _
                                      ">", ":", "?", "'", _
                                      """", "/", "{", _
                                      "[", "}", "]", _
                                      "`", "~", "!", "@", _
                                      "#", "$", "%", "^", _
                                      "&", "*", "(", ")", _
                                      "-", "+", "=", "|", " ", _
                                      "\", "_"}
        Dim startString As String = str
        ' Each pass removes one character from the result of the previous pass, so the order of
        ' the list does not change the outcome.
        For i As Integer = 0 To replacePatterns.Length - 1
            str = Replace(startString, replacePatterns(i), "")
            startString = str
        Next
        Return startString
    End Function

    ''' <summary>
    ''' Runs on the worker thread. For server runs it polls the job status once a second until the
    ''' status changes from RUNNING, a cancel is requested, or a call throws; local-only runs return
    ''' at once. Events raised here run on the worker thread, not the caller's.
    ''' </summary>
    Private Sub RunStatusThreadWorkerDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim sZENTAVIOStatus As String = ""
        Dim JobStatusObj As LanreVex.JobStatus
        Dim bPing As Boolean = True
        Dim ErrString As String = ""

        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Try
            'if running local, skip the server status polling
            If m_Document.GetNumberOfServerDataSources > 0 Then
                ' The worker builds its own proxy instead of sharing the one ExecuteDataset used,
                ' since that one is released when ExecuteDataset returns.
                bsWs = New NorteVo.LanreVex.LanreVexWebServices
                bsWs.Url = m_WebServiceURL
                bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

                If bPing = True Then
                    ' Starting as RUNNING makes the loop run at least once.
                    sZENTAVIOStatus = "RUNNING"

                    'poll the job status every second while it is running
                    Do While sZENTAVIOStatus = "RUNNING"
                        ' Cancellation is checked before each sleep, so after CancelAsync the loop
                        ' exits within about one second.
                        If RunStatusThreadWorker.CancellationPending Then
                            'stop the server job
                            m_IsJobRunning = "NO"
                            ' Leaving the loop here sends the run to the completed handler, which
                            ' sees m_CancelRunRequested and cleans up instead of downloading.
                            Exit Do
                        Else
                            ' One-second pause between status requests.
                            Threading.Thread.Sleep(1000)

                            ' Status is read from the job status file named by the compile result,
                            ' for the "ZENTAVIODatasetJob" job.
                            JobStatusObj = bsWs.zentavioGetJobStatusInFile("ZENTAVIODatasetJob", JobStatusFile, ErrString, NorteVo.Globals.GenCert("zentavioGetJobStatusInFile"))
                            ' If the status call returns Nothing, sZENTAVIOStatus stays "RUNNING" and
                            ' polling continues. The loop ends only on a status other than
                            ' RUNNING, a cancel or an exception. m_LastRunFinalStatus keeps the
                            ' last status seen.
                            If Not JobStatusObj Is Nothing Then
                                ' The status is trimmed and upper-cased before comparison, so
                                ' "running " still counts as RUNNING.
                                sZENTAVIOStatus = JobStatusObj.JobStatus1.ToString.Trim.ToUpper
                                m_LastRunFinalStatus = sZENTAVIOStatus
                            End If
                        End If
                    Loop
                End If

            End If

        Catch ex As Exception
            'failure
            RaiseEvent DatasetExceptionEvent(New System.Exception(ex.Message))

        Finally
            ' The proxy is released whether polling ended normally, by cancel or by an exception.
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs once polling has ended and takes one of three paths. On cancel it starts server cleanup
    ''' and reports the cancel as an exception event. On a local-only run it rebuilds CACHE.DB from
    ''' the local sources. On a server run it downloads and unzips the job's cache database, reads
    ''' the log, adds local sources, and cleans up the server job. Exceptions end as
    ''' DatasetResultsCompletedEvent carrying "Error:  " and the message instead of a path.
    ''' </summary>
    Private Sub RunStatusThreadWorkerWorkCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim sBytes() As Byte
        Dim Errs As String = ""
        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim retVal As String = ""
        Dim toms As MemoryStream
        Dim lf As String = ControlChars.CrLf
        Dim fz As FastZip
        Dim lev As BeldeTia.LorsaBex.LogEvent

        Dim GoodToContinue As Boolean

        Dim ErrString As String = ""

        ' Set when the server returned an empty cache file; it forces the log download so the user
        ' can see why no data came back.
        Dim bGoodLogOverride As Boolean = False
        Try
            bsWs = New NorteVo.LanreVex.LanreVexWebServices
            bsWs.Url = m_WebServiceURL
            bsWs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            ' Same local cache folder setup as DownloadScheduledDatabase: a blank
            ' LocalCacheFilePath becomes the Temp folder under the application base directory.
            Dim sTempPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            If sTempPath(sTempPath.Length - 1) <> "\" Then sTempPath = sTempPath & "\"
            sTempPath = sTempPath & "Temp\"
            If Not System.IO.Directory.Exists(sTempPath) Then
                System.IO.Directory.CreateDirectory(sTempPath)
            End If

            If m_LocalCacheFilePath Is Nothing Then m_LocalCacheFilePath = ""
            If m_LocalCacheFilePath.Trim = "" Then
                m_LocalCacheFilePath = sTempPath
            End If

            Try
                If System.IO.Directory.Exists(m_LocalCacheFilePath) = False Then
                    Directory.CreateDirectory(m_LocalCacheFilePath)
                End If
            Catch ex1 As Exception
                'catch empty exception, otherwise the app could hang here
            End Try

            ' The cancel path does not download any results.
            If m_CancelRunRequested = True Then
                Try
                    RaiseEvent UpdateProgress("Cleaning up...", False)
                    ' Server cleanup is started asynchronously and not awaited; its failure is
                    ' ignored.
                    bsWs.zentavioCleanupReportCacheAsync(JobBaseDirectory, JobControlFile, JobStatusFile, NorteVo.Globals.GenCert("zentavioCleanupReportCache"))

                Catch ex As Exception
                Finally
                    ' The flag is cleared before the cancel is reported so the next run starts
                    ' fresh.
                    m_CancelRunRequested = False
                    RaiseEvent UpdateProgress("", False)
                    ' Cancellation reaches the caller as DatasetExceptionEvent, not
                    ' DatasetResultsCompletedEvent.
                    RaiseEvent DatasetExceptionEvent(New System.Exception("The workbook run was cancelled at the request of the user..."))
                End Try
            Else

                ' Local-only run: there is no server job to poll, download or clean up.
                If m_Document.GetNumberOfServerDataSources = 0 Then
                    Try

                        ' Removes the previous CACHE.DB so the local sources are loaded into a new
                        ' file; a failed delete is ignored.
                        If IO.File.Exists(m_LocalCacheFilePath & "CACHE.DB") Then IO.File.Delete(m_LocalCacheFilePath & "CACHE.DB")

                    Catch ex As Exception
                        'eat it
                    End Try
                    ' Without local sources no file is built, but the completion event below is
                    ' still raised; ReadCacheDatabase then returns Nothing because CACHE.DB is
                    ' missing.
                    If m_Document.GetNumberOfLocalDataSources > 0 Then
                        RaiseEvent UpdateProgress("Importing Local Data Sources....", True)
                        ' Errors from the load become one ERROR log event instead of stopping the
                        ' run.
                        ExecuteLocalDataSources(m_LocalCacheFilePath & "CACHE.DB", Errs)
                        If Errs Is Nothing Then Errs = ""
                        If Errs.Trim <> "" Then
                            lev = New BeldeTia.LorsaBex.LogEvent
                            lev.LogEventDateString = DateAndTime.Now.Date.ToShortDateString
                            lev.LogEventDateTime = Now
                            lev.LogEventMessage = Errs.Replace("SQLite", "BlueSky Cube")
                            lev.LogEventPID = 0
                            lev.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.ERROR
                            If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                                m_LastRunZENTAVIOLogEvents.Add(lev)
                            Else
                                m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                m_LastRunZENTAVIOLogEvents.Add(lev)
                            End If
                        End If

                    End If

                    ' The event carries the full CACHE.DB path for the caller to pass, without the
                    ' file name, to ReadCacheDatabase.
                    RaiseEvent DatasetResultsCompletedEvent(m_LocalCacheFilePath & "CACHE.DB")

                Else
                    GoodToContinue = True
                    If GoodToContinue = True Then
                        RaiseEvent UpdateProgress("Downloading data...", False)

                        'get the cache.db file as a compressed byte array
                        sBytes = bsWs.zentavioDownloadCompressedFile(JobCacheDbFile, JobBaseDirectory, ErrString, NorteVo.Globals.GenCert("zentavioDownloadCompressedFile"))
                        ' Download error text from the server is shown but does not stop the
                        ' method; a Nothing byte array is handled below.
                        If ErrString Is Nothing Then ErrString = ""
                        If ErrString.Trim <> "" Then
                            NorteVo.Globals.bsMessageBox(ErrString, Buttons.OK, MsgBoxStyle.Information, "Error")
                        End If
                        toms = Nothing
                        ' No bytes leaves toms as Nothing, which later triggers the "NO DATA
                        ' RETURNED" log event.
                        If Not sBytes Is Nothing Then
                            toms = New MemoryStream(sBytes)
                        End If

                        'if the sBytes is null, then either the server didnt update the cache
                        'database file (or it did and didnt find any data)
                        If (toms Is Nothing = False) Or (m_Document.GetNumberOfLocalDataSources > 0) Then
                            ' Only a stream with content is written and unzipped; an empty one is
                            ' handled in the Else branch below.
                            If Not toms Is Nothing Then

                                ' A zero-length array means a cache file existed but held no data.
                                ' The log download is then forced through bGoodLogOverride even
                                ' when DownloadZENTAVIOLog is off.
                                If toms.Length > 0 Then

                                    RaiseEvent UpdateProgress("Saving data to local cache...", False)

                                    ' Writes the download to CACHE.BSZ and extracts CACHE.DB from
                                    ' it, the same way DownloadScheduledDatabase does.
                                    DumpMemoryStreamToFile(m_LocalCacheFilePath & "CACHE.BSZ", toms)
                                    If System.IO.File.Exists(m_LocalCacheFilePath & "CACHE.BSZ") Then
                                        fz = New FastZip
                                        fz.RestoreDateTimeOnExtract = True
                                        fz.CreateEmptyDirectories = False
                                        fz.Password = "ZIP_PASSWORD_PLACEHOLDER"
                                        fz.ExtractZip(m_LocalCacheFilePath & "CACHE.BSZ", m_LocalCacheFilePath, "CACHE.DB")
                                        fz = Nothing

                                    End If

                                Else
                                    'the server returned a cache.db file, but no data
                                    toms = Nothing
                                    bGoodLogOverride = True
                                    NorteVo.Globals.bsMessageBox("No data was generated.  Please review the Log information to determine the possible causes.", Buttons.OK, MsgBoxStyle.Exclamation, "Validation")

                                End If

                            End If

                            Try
                                ' The log is read only when the document's DownloadZENTAVIOLog
                                ' option is on or an empty cache forced it.
                                If m_Document IsNot Nothing AndAlso (m_Document.DownloadZENTAVIOLog Or bGoodLogOverride) Then
                                    ' get the last log
                                    RaiseEvent UpdateProgress("Downloading log data...", False)
                                    m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                    ' The log events replace the collection; a missing log file
                                    ' leaves it empty.
                                    If bsWs.zentavioDoesFileExist(m_JobLogFile, ErrString, NorteVo.Globals.GenCert("zentavioDoesFileExist")) Then
                                        Dim bsLogEvents() As LanreVex.LogEvent = bsWs.zentavioGetJobLogEventsInFile(m_JobLogFile, "ZENTAVIODatasetJob", ErrString, NorteVo.Globals.GenCert("zentavioGetJobLogEventsInFile"))
                                        m_LastRunZENTAVIOLogEvents = ConvertZENTAVIOLogArray(bsLogEvents)
                                        Dim le1 As LogEvent
                                        For Each le1 In m_LastRunZENTAVIOLogEvents
                                            If Not le1 Is Nothing Then
                                                If Not le1.LogEventMessage Is Nothing Then
                                                    le1.LogEventMessage = le1.LogEventMessage.Replace("SQLite", "BlueSky Cube")
                                                End If
                                            End If
                                        Next

                                    End If
                                End If
                            Catch ex As Exception
                                'eat
                            End Try

                            Try
                                ' toms is Nothing both when no bytes arrived and when the cache
                                ' file was empty.
                                If toms Is Nothing And m_Document.GetNumberOfServerDataSources > 0 Then
                                    lev = New BeldeTia.LorsaBex.LogEvent
                                    lev.LogEventDateString = Now.Date.ToShortDateString
                                    lev.LogEventDateTime = Now
                                    lev.LogEventMessage = "NO DATA RETURNED" & lf & "The server process returned no data from any of the queries"
                                    lev.LogEventPID = 0
                                    lev.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.ERROR
                                    If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                                        m_LastRunZENTAVIOLogEvents.Add(lev)
                                    Else
                                        m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                        m_LastRunZENTAVIOLogEvents.Add(lev)
                                    End If
                                End If
                            Catch ex As Exception
                                'eat it
                            End Try

                            ' Local sources are added after the server data has been extracted, so
                            ' they land in the same CACHE.DB.
                            RaiseEvent UpdateProgress("Preparing data...", False)

                            'the local datasets are inserted into the cache database before releasing
                            'the results
                            If m_Document.GetNumberOfLocalDataSources > 0 Then
                                RaiseEvent UpdateProgress("Importing Local Data Sources....", True)
                                ' Errors become one ERROR log event and do not stop the completion
                                ' event below.
                                ExecuteLocalDataSources(m_LocalCacheFilePath & "CACHE.DB", Errs)
                                If Errs Is Nothing Then Errs = ""
                                If Errs.Trim <> "" Then
                                    lev = New BeldeTia.LorsaBex.LogEvent
                                    lev.LogEventDateString = DateAndTime.Now.Date.ToShortDateString
                                    lev.LogEventDateTime = Now
                                    lev.LogEventMessage = Errs.Replace("SQLite", "BlueSky Cube")
                                    lev.LogEventPID = 0
                                    lev.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.ERROR
                                    If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                                        m_LastRunZENTAVIOLogEvents.Add(lev)
                                    Else
                                        m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                        m_LastRunZENTAVIOLogEvents.Add(lev)
                                    End If

                                End If
                            End If

                            ' Raised with the cache database path even when some local loads
                            ' failed; those failures are only in the log events.
                            RaiseEvent DatasetResultsCompletedEvent(m_LocalCacheFilePath & "CACHE.DB")

                        Else

                            Try
                                ' No data and no local sources: the log is still read when the
                                ' document's option asks for it, and the run is reported as an
                                ' exception.
                                If Not m_Document Is Nothing AndAlso m_Document.DownloadZENTAVIOLog Then
                                    ' get the last log
                                    RaiseEvent UpdateProgress("Downloading log data...", False)
                                    m_LastRunZENTAVIOLogEvents = New BeldeTia.LorsaBex.LogEventCollection
                                    If bsWs.zentavioDoesFileExist(m_JobLogFile, ErrString, NorteVo.Globals.GenCert("zentavioDoesFileExist")) Then
                                        Dim bsLogEvents() As LanreVex.LogEvent = bsWs.zentavioGetJobLogEventsInFile(m_JobLogFile, "ZENTAVIODatasetJob", ErrString, NorteVo.Globals.GenCert("zentavioGetJobLogEventsInFile"))
                                        m_LastRunZENTAVIOLogEvents = ConvertZENTAVIOLogArray(bsLogEvents)
                                        If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                                            Dim le1 As LogEvent
                                            For Each le1 In m_LastRunZENTAVIOLogEvents
                                                If Not le1 Is Nothing Then
                                                    If Not le1.LogEventMessage Is Nothing Then
                                                        le1.LogEventMessage = le1.LogEventMessage.Replace("SQLite", "BlueSky Cube")
                                                    End If
                                                End If
                                            Next
                                        End If

                                    End If
                                End If
                            Catch ex As Exception
                                'eat
                            End Try

                            ' Raised instead of DatasetResultsCompletedEvent, so the caller gets
                            ' no cache path.
                            RaiseEvent DatasetExceptionEvent(New System.Exception("No data returned, please see the Log for the job status"))

                        End If


                        Try
                            RaiseEvent UpdateProgress("Cleaning up...", False)
                            ' Server cleanup runs on both the data and no-data paths; the cancel
                            ' path above starts its own cleanup.
                            bsWs.zentavioCleanupReportCacheAsync(JobBaseDirectory, JobControlFile, JobStatusFile, NorteVo.Globals.GenCert("zentavioCleanupReportCache"))

                            RaiseEvent UpdateProgress("", False)

                        Catch ex As Exception
                            'eat
                        End Try
                    End If
                End If

            End If

        Catch ex As Exception

            ' Both branches raise DatasetResultsCompletedEvent with "Error:  " and the message, so
            ' handlers must check for that prefix before using the value as a path.
            If ex.Message.ToUpper.StartsWith("OBJECT REFERENCE NOT SET") And InStr(ex.Message.ToUpper, "CACHE.DB") > 0 Then

                retVal = ""
                retVal = retVal & "No data returned. An error occurred during the execution" & lf & lf
                retVal = retVal & ex.Message

                RaiseEvent DatasetResultsCompletedEvent("Error:  " & ex.Message)

            Else
                RaiseEvent DatasetResultsCompletedEvent("Error:  " & ex.Message)
            End If

        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads every non-World query of the document, in order, into the SQLite database at
    ''' DatabasePath, one table per query named by its alias. Each query opens its own connection,
    ''' has its SQL run through the document parameters, streams its rows through
    ''' LoadQueryResultsToCacheDb and then releases everything. The first query error is appended to
    ''' Errors and stops the remaining queries; exceptions are caught the same way.
    ''' </summary>
    Public Function ExecuteLocalDataSources(ByVal DatabasePath As String, ByRef Errors As String) As Boolean
        Dim RetVal As Boolean = True

        Dim dsq As QueryDesignObjects.DatasetQuery = Nothing

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim ErrString As String = ""
        Dim DBConnection As System.Data.Common.DbConnection = Nothing
        Dim DBCommand As System.Data.Common.DbCommand = Nothing
        Dim DBdata As System.Data.Common.DbDataReader = Nothing
        Dim lf As String = ControlChars.CrLf
        Dim LocalErrors As String = ""

        Try

            If Not m_Document Is Nothing Then
                If Not m_Document.DatasetArray Is Nothing Then
                    For Each dsq In m_Document.DatasetArray
                        ' World queries run on the server and are skipped here; every other query
                        ' type is treated as a local source.
                        If dsq.DatasetQueryType <> QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then

                            'get the QueryStartTime
                            m_JobStartTime = Now

                            'Write an initial blank line so we can update it 
                            'as datarecords get asssigned
                            AddOrUpdateStatistics("DatasetJob", dsq.Alias & ": " & dsq.Name, "Local", JobStatus.JobStatusTypes.Running, 0, Now, True)

                            ' Uses the connection string and type stored on the query's
                            ' LocalDataObject.
                            dbi = New BrasaZa.DatabaseClasses.DBInstance(dsq.LocalDataObject.ConnectionString, dsq.LocalDataObject.ConnObject.ConnectionType)
                            DBConnection = dbi.Connect

                            ' LocalErrors holds the SQL text to run, not error text.
                            LocalErrors = dsq.LocalDataObject.SQLStatement

                            'replace any parameter values before execute
                            If Not m_Document Is Nothing Then
                                If Not m_Document.Parameters Is Nothing Then
                                    If m_Document.Parameters.Count > 0 Then
                                        ' Parameter placeholders in the SQL are replaced only when
                                        ' the document has at least one parameter.
                                        LocalErrors = m_Document.Parameters.ReplaceParameterValues(LocalErrors)
                                    End If
                                End If
                            End If

                            'run the query
                            DBdata = dbi.RunQuery(DBConnection, DBCommand, LocalErrors, Me.Timeout, ErrString)
                            'ensure the error string isnt nothing
                            If ErrString Is Nothing Then ErrString = ""
                            ' A query error is appended with a blank line after it, and Exit For
                            ' skips the remaining queries.
                            If ErrString.Trim <> "" Then
                                Errors = Errors & ErrString & lf & lf
                                ' The Finally block below closes the reader, command and
                                ' connection left open by this exit.
                                Exit For
                            End If

                            ' The alias is passed both as the query alias and as the table name,
                            ' so the cache table is named after the alias.
                            LoadQueryResultsToCacheDb(DatabasePath, _
                                dsq.Name, _
                                dsq.Alias, _
                                dsq.Alias, _
                                DBdata, _
                                ErrString)
                            Try
                                ' Stamps the last-refreshed table in m_LocalCacheFilePath's
                                ' CACHE.DB, which is the same file only when DatabasePath was
                                ' built from LocalCacheFilePath, as both callers here do; errors
                                ' are ignored.
                                UpdateCacheDbLastUpdated()
                            Catch ex As Exception
                            End Try

                            ' Resources are released after each query so the next query starts
                            ' with fresh objects.
                            If Not DBdata Is Nothing Then
                                DBdata.Close()

                            End If
                            DBdata = Nothing

                            If Not DBCommand Is Nothing Then
                                DBCommand.Dispose()

                            End If
                            DBCommand = Nothing

                            If Not DBConnection Is Nothing Then
                                DBConnection.Close()

                            End If
                            DBConnection = Nothing

                            If Not dbi Is Nothing Then
                                dbi.Close()
                            End If
                            dbi = Nothing

                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' A thrown exception, including one from LoadQueryResultsToCacheDb, is appended to
            ' Errors and ends the loop.
            Errors = Errors & ex.Message & lf & lf
        Finally
            ' Covers the early exits, where the per-query release above was skipped.
            If Not DBdata Is Nothing Then
                DBdata.Close()

            End If
            DBdata = Nothing

            If Not DBCommand Is Nothing Then
                DBCommand.Dispose()
            End If
            DBCommand = Nothing

            If Not DBConnection Is Nothing Then
                DBConnection.Close()

            End If
            DBConnection = Nothing

            If Not dbi Is Nothing Then
                dbi.Close()
            End If
            dbi = Nothing

        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Runs only the first query of the document, and only when it is not a World query, returning
    ''' its rows as a DataTable. Returns Nothing when there is no such query or it fails, with the
    ''' error text appended to Errors.
    ''' </summary>
    Public Function ExecuteLocalDataSources(ByRef Errors As String) As System.Data.DataTable
        Dim RetVal As Boolean = True

        Dim dsq As QueryDesignObjects.DatasetQuery = Nothing

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim ErrString As String = ""
        Dim DBConnection As System.Data.Common.DbConnection = Nothing
        Dim dsRet As System.Data.DataTable = Nothing
        Dim lf As String = ControlChars.CrLf
        Dim LocalErrors As String = ""

        Try
            If Not m_Document Is Nothing Then
                If Not m_Document.DatasetArray Is Nothing Then
                    'the only handled scenario is a dataset with local only datasources

                    If m_Document.DatasetArray.Count > 0 Then
                        ' Only a document whose first query is a local source is handled; any
                        ' other document returns Nothing without an error.
                        If Not m_Document.DatasetArray(0).DatasetQueryType = QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
                            dsq = m_Document.DatasetArray(0) 'always 0 for local only datasets

                            'get the QueryStartTime
                            m_JobStartTime = Now

                            ' Unlike the cache-loading overload, this builds the connection string
                            ' from ConnObject instead of using the stored ConnectionString.
                            dbi = New BrasaZa.DatabaseClasses.DBInstance(dsq.LocalDataObject.ConnObject.BuildConnectString, _
                                                 dsq.LocalDataObject.ConnObject.ConnectionType)
                            DBConnection = dbi.Connect

                            LocalErrors = dsq.LocalDataObject.SQLStatement


                            'replace any parameter values before execute
                            If Not m_Document Is Nothing Then
                                If Not m_Document.Parameters Is Nothing Then
                                    If m_Document.Parameters.Count > 0 Then
                                        LocalErrors = m_Document.Parameters.ReplaceParameterValues(LocalErrors)
                                    End If
                                End If
                            End If

                            'run the query
                            dsRet = dbi.RunQuery(LocalErrors, Me.Timeout, ErrString)

                            'ensure the error string isnt nothing
                            If ErrString Is Nothing Then ErrString = ""
                            ' Errors are appended, but a table returned alongside an error is
                            ' still passed back.
                            If ErrString.Trim <> "" Then
                                Errors = Errors & ErrString & lf & lf
                            End If

                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Errors = Errors & ex.Message & lf & lf
        Finally
            If Not DBConnection Is Nothing Then
                DBConnection.Close()
                DBConnection.Dispose()

            End If
            DBConnection = Nothing

            If Not dbi Is Nothing Then
                dbi.Close()
            End If
            dbi = Nothing

        End Try

        Return dsRet

    End Function

    ''' <summary>
    ''' Runs the first query of a document whose first query is a World query directly against its
    ''' database, using the runtime SQL and connection set by RuntimeInitializeQueries. Returns the
    ''' rows with each column renamed to "&lt;alias&gt;_&lt;column&gt;", or Nothing with text in
    ''' Errors.
    ''' </summary>
    Public Function ExecuteEnterpriseLocalDataSources(ByRef Errors As String, ByVal QueryTimeoutValueSeconds As Integer) As System.Data.DataTable
        Dim RetVal As Boolean = True

        Dim dsq As QueryDesignObjects.DatasetQuery = Nothing

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim ErrString As String = ""
        Dim DBConnection As System.Data.Common.DbConnection = Nothing
        Dim dsRet As System.Data.DataTable = Nothing
        Dim lf As String = ControlChars.CrLf
        Dim LocalErrors As String = ""

        Dim dc As System.Data.DataColumn = Nothing
        Try
            If Not m_Document Is Nothing Then
                If Not m_Document.DatasetArray Is Nothing Then
                    If m_Document.DatasetArray.Count > 0 Then
                        ' Only a World query in first position is handled; otherwise Nothing is
                        ' returned with no error text.
                        If m_Document.DatasetArray(0).DatasetQueryType = QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
                            dsq = m_Document.DatasetArray(0) 'always the first query

                            ' The runtime connection exists only after RuntimeInitializeQueries
                            ' has run for this query; without it an error is reported.
                            If Not dsq.QueryDoc.RuntimeConnectionObj Is Nothing Then

                                'get the QueryStartTime
                                m_JobStartTime = Now

                                ' BuildConnectString is called with True here, unlike the
                                ' local-source overload above.
                                dbi = New BrasaZa.DatabaseClasses.DBInstance(dsq.QueryDoc.RuntimeConnectionObj.BuildConnectString(True), _
                                                     dsq.QueryDoc.RuntimeConnectionObj.ConnectionType)
                                DBConnection = dbi.Connect

                                ' Runs the SQL that BuildSQL produced in RuntimeInitializeQueries,
                                ' after replacing the runtime parameters including BSAUSER.
                                LocalErrors = dsq.QueryDoc.RuntimeSQL


                                'replace any parameter values before execute
                                If Not dsq.QueryDoc.RuntimeParameters Is Nothing Then
                                    If dsq.QueryDoc.RuntimeParameters.Count > 0 Then
                                        LocalErrors = dsq.QueryDoc.RuntimeParameters.ReplaceParameterValues(LocalErrors)
                                    End If
                                End If

                                'run the query
                                Me.Timeout = QueryTimeoutValueSeconds
                                ' The Timeout property was just set to QueryTimeoutValueSeconds,
                                ' so the change stays on the manager after this call.
                                dsRet = dbi.RunQuery(LocalErrors, Me.Timeout, ErrString)

                                'ensure the error string isnt nothing
                                If ErrString Is Nothing Then ErrString = ""
                                If ErrString.Trim <> "" Then
                                    Errors = Errors & ErrString & lf & lf
                                End If

                                'add the alias to each column for the query
                                If Not dsRet Is Nothing Then
                                    If Not dsRet.Columns Is Nothing Then
                                        For Each dc In dsRet.Columns
                                            ' Prefixes each column with the trimmed alias, so
                                            ' alias "ord" and column "ID" give "ord_ID".
                                            dc.ColumnName = dsq.Alias.Trim & "_" & dc.ColumnName
                                        Next
                                    End If
                                End If
                            Else
                                ' Reported when RuntimeInitializeQueries has not run or skipped
                                ' this query.
                                Errors = Errors & "Dataset Query Runtime Connection object has not been initialized" & lf & lf
                            End If

                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Errors = Errors & ex.Message & lf & lf
        Finally
            If Not DBConnection Is Nothing Then
                DBConnection.Close()
                DBConnection.Dispose()

            End If
            DBConnection = Nothing

            If Not dbi Is Nothing Then
                dbi.Close()
            End If
            dbi = Nothing

        End Try

        Return dsRet

    End Function

    ''' <summary>
    ''' Same as ExecuteEnterpriseLocalDataSources, except that the server runs the query: the
    ''' runtime connection is copied into a web-service ConnectionObject and sent with the SQL.
    ''' Returns the first table of the reply with alias-prefixed columns, or Nothing with text in
    ''' Errors.
    ''' </summary>
    Public Function ExecuteEnterpriseLocalDataSourcesViaWebService(ByRef Errors As String, ByVal QueryTimeoutValueSeconds As Integer) As System.Data.DataTable
        Dim RetVal As Boolean = True

        Dim dsq As QueryDesignObjects.DatasetQuery = Nothing

        Dim dsRet As System.Data.DataTable = Nothing

        Dim lf As String = ControlChars.CrLf
        Dim dc As System.Data.DataColumn = Nothing

        Dim ConnObj As LanreVex.ConnectionObject

        Dim bsWs As NorteVo.LanreVex.LanreVexWebServices = Nothing

        Dim SQL As String = ""

        Dim ErrorDataSet As System.Data.DataSet = Nothing

        Try
            If Not m_Document Is Nothing Then
                If Not m_Document.DatasetArray Is Nothing Then
                    If m_Document.DatasetArray.Count > 0 Then
                        If m_Document.DatasetArray(0).DatasetQueryType = QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
                            dsq = m_Document.DatasetArray(0) 'always the first query

                            ' Requires the runtime connection set by RuntimeInitializeQueries, as
                            ' in the direct overload.
                            If Not dsq.QueryDoc.RuntimeConnectionObj Is Nothing Then

                                'get the QueryStartTime
                                m_JobStartTime = Now

                                ' The runtime SQL has its runtime parameters replaced before it is
                                ' sent, exactly as in the direct overload.
                                SQL = dsq.QueryDoc.RuntimeSQL


                                'replace any parameter values before execute
                                If Not dsq.QueryDoc.RuntimeParameters Is Nothing Then
                                    If dsq.QueryDoc.RuntimeParameters.Count > 0 Then
                                        SQL = dsq.QueryDoc.RuntimeParameters.ReplaceParameterValues(SQL)
                                    End If
                                End If

                                'run the query on the server
                                bsWs = New NorteVo.LanreVex.LanreVexWebServices
                                ' Uses m_WebServiceURL, not a URL argument.
                                bsWs.Url = Me.m_WebServiceURL
                                ' The web call gets ten seconds more than the query itself, so for
                                ' a 60-second query the proxy waits 70000 ms and the server-side
                                ' timeout ends first.
                                bsWs.Timeout = (QueryTimeoutValueSeconds + 10) * 1000 ' timeout a little longer than the query
                                ConnObj = New NorteVo.LanreVex.ConnectionObject
                                ' Converts the connection type by enum name, so a type missing
                                ' from the web service enum throws and ends up in Errors.
                                ConnObj.ConnectionType = CType([Enum].Parse(GetType(NorteVo.LanreVex.ConnectionTypes), dsq.QueryDoc.RuntimeConnectionObj.ConnectionType.ToString), NorteVo.LanreVex.ConnectionTypes)
                                ConnObj.Catalog = dsq.QueryDoc.RuntimeConnectionObj.Catalog
                                ConnObj.Driver = dsq.QueryDoc.RuntimeConnectionObj.Driver
                                ConnObj.OtherParams = dsq.QueryDoc.RuntimeConnectionObj.OtherParams
                                ConnObj.UserName = dsq.QueryDoc.RuntimeConnectionObj.UserName
                                ConnObj.Password = dsq.QueryDoc.RuntimeConnectionObj.Password
                                ConnObj.Server = dsq.QueryDoc.RuntimeConnectionObj.Server

                                ' The reply is either a result set or an error table; a Nothing
                                ' reply or one with no tables leaves the result Nothing without
                                ' adding any text.
                                ErrorDataSet = bsWs.RunQuery(ConnObj, SQL, QueryTimeoutValueSeconds, NorteVo.Globals.GenCert("RunQuery"))

                                If Not ErrorDataSet Is Nothing AndAlso ErrorDataSet.Tables.Count > 0 Then
                                    ' A first table named "ERRORS" carries the failure, and its
                                    ' first row's ERRORMESSAGE is reported.
                                    If ErrorDataSet.Tables(0).TableName = "ERRORS" Then
                                        If ErrorDataSet.Tables(0).Rows.Count > 0 Then
                                            ' A DBNull message or an empty error table is reported
                                            ' as "No data returned".
                                            If Not IsDBNull(ErrorDataSet.Tables(0).Rows(0).Item("ERRORMESSAGE")) Then
                                                Errors = Errors + ErrorDataSet.Tables(0).Rows(0).Item("ERRORMESSAGE") + lf
                                            Else
                                                Errors = Errors + "No data returned" + lf
                                            End If
                                        Else
                                            Errors = Errors + "No data returned" + lf
                                        End If
                                    Else
                                        ' Any other first table is taken as the result; further
                                        ' tables in the reply are ignored.
                                        dsRet = ErrorDataSet.Tables(0)
                                    End If
                                End If

                                'add the alias to each column for the query
                                If Not dsRet Is Nothing Then
                                    If Not dsRet.Columns Is Nothing Then
                                        For Each dc In dsRet.Columns
                                            ' Same "<alias>_<column>" renaming as the direct
                                            ' overload.
                                            dc.ColumnName = dsq.Alias.Trim & "_" & dc.ColumnName
                                        Next
                                    End If
                                End If
                            Else
                                Errors = Errors & "Dataset Query Runtime Connection object has not been initialized" & lf & lf
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Errors = Errors & ex.Message & lf & lf
        Finally
            If Not bsWs Is Nothing Then
                bsWs.Dispose()
                bsWs = Nothing
            End If
        End Try

        Return dsRet

    End Function
    ''' <summary>
    ''' Copies all rows of an open reader into a table of the SQLite database at DatabasePath,
    ''' dropping and recreating the table from the reader's schema first. Rows are sent as literal
    ''' INSERT statements in batches of 100 per transaction, with the statistics entry updated after
    ''' each batch. On success msg is replaced with a load summary and the row count is returned; on
    ''' failure a new exception carrying msg is thrown.
    ''' </summary>
    Public Function LoadQueryResultsToCacheDb(ByVal DatabasePath As String, ByVal QueryName As String, ByVal QueryAlias As String, ByVal TableName As String, ByVal m_dataRead As System.Data.Common.DbDataReader, ByRef msg As String) As Integer
        Dim query As String = ""
        Dim length As Integer
        Dim colName As String = ""
        Dim ValueConcatAll As System.Text.StringBuilder
        Dim ValueConcatEach As System.Text.StringBuilder
        Dim v As Integer = 0
        Dim myCount As Integer = 0
        Dim totalProcessed As Integer = 0

        Dim drow As System.Data.DataRow

        Dim ClnType As String = ""
        Dim ClnWidth As Integer = 100
        Dim ClnPrecision As Integer = 38
        Dim ClnScale As Integer = 4

        Dim SrcType As String = "System.String"
        Dim concreateNumber As Integer = 1

        Dim ElapseTime As System.TimeSpan

        Dim sd As TimeSpan
        Dim TmpInt As Integer

        Dim sqlCn As System.Data.SQLite.SQLiteConnection = Nothing
        Dim sqlCm As System.Data.SQLite.SQLiteCommand = Nothing

        Dim dtSchema As System.Data.DataTable = Nothing
        Dim bFirstTime As Boolean = True
        Dim sToken As String = ""
        Dim lf As String = ControlChars.CrLf

        Dim rec_affected As Integer
        Dim sErrString As String = ""
        Dim sVariables As String = ""

        Dim InsertSql As System.Text.StringBuilder

        Dim ClsStart As System.TimeSpan

        ' Batch size: rows are committed in transactions of this many INSERT statements.
        Dim CountPerIteratation As Integer = 100
        ValueConcatAll = New System.Text.StringBuilder
        ValueConcatEach = New System.Text.StringBuilder
        InsertSql = New System.Text.StringBuilder

        totalProcessed = 0
        ElapseTime = Nothing
        ClsStart = Nothing
        query = ""
        length = 100
        ClnType = ""

        Try
            If msg Is Nothing Then msg = ""
            ' A Nothing reader fails at once with a message naming this method.
            If m_dataRead Is Nothing Then
                msg = "Error: Data reader is NULL in Local LoadQueryResultsToCacheDb()"
                Throw New Exception(msg)
            End If

            ' The schema table is read once and drives both the CREATE TABLE and the value
            ' formatting of every row.
            dtSchema = m_dataRead.GetSchemaTable

            ' Opening a SQLite file that does not exist creates it, so the first load also creates
            ' CACHE.DB; Synchronous=Off speeds the bulk inserts.
            sqlCn = New SQLite.SQLiteConnection("Data Source=" & DatabasePath & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
            sqlCn.Open()

            ' drop the table
            Try
                ' The table is dropped first so a reload replaces old rows; the error when the
                ' table does not yet exist is ignored.
                sVariables = "DROP TABLE " & TableName
                sqlCm = sqlCn.CreateCommand
                sqlCm.CommandText = sVariables
                sqlCm.ExecuteNonQuery()
            Catch ex As Exception
                'eat
            Finally
                If Not sqlCm Is Nothing Then
                    sqlCm.Dispose()
                    sqlCm = Nothing
                End If
            End Try

            query = "CREATE TABLE " & TableName & " ("

            ' Builds one "<name> <type>" per schema row, in reader column order, which the
            ' positional INSERT VALUES below relies on.
            For Each drow In dtSchema.Rows
                If bFirstTime = True Then
                    bFirstTime = False
                    sToken = ""
                Else
                    sToken = ","
                End If

                If Not IsDBNull(drow("ColumnName")) Then
                    colName = CStr(drow("ColumnName"))
                    ' A name containing a space is wrapped in brackets, so "Order Date" becomes
                    ' "[Order Date]".
                    If colName.Trim.Contains(" ") Then
                        If colName.StartsWith("[") = False Then colName = "[" & colName
                        If colName.Trim.EndsWith("]") = False Then colName = colName & "]"
                    End If
                End If

                ' Missing schema values fall back to String, width 100, precision 38 and scale 4.
                If Not IsDBNull(drow("DataType")) Then
                    SrcType = drow("DataType").ToString
                Else
                    SrcType = "System.String"
                End If
                If Not IsDBNull(drow("ColumnSize")) Then
                    ClnWidth = CInt(drow("ColumnSize"))
                Else
                    ClnWidth = 100
                End If
                If Not IsDBNull(drow("NumericPrecision")) Then
                    ClnPrecision = CInt(drow("NumericPrecision"))
                Else
                    ClnPrecision = 38
                End If
                If Not IsDBNull(drow("NumericScale")) Then
                    ClnScale = CInt(drow("NumericScale"))
                Else
                    ClnScale = 4
                End If


                ' Maps .NET types to column type names; SQLite stores values by the affinity of
                ' these names rather than enforcing them.
                Select Case SrcType
                    Case "System.String"
                        ClnType = "VARCHAR(" & ClnWidth.ToString & ")"
                    Case "System.Int32", "System.Int64"
                        ' Integers take the larger of size and precision, so an Int32 with size 4
                        ' and precision 10 becomes NUMBER(10).
                        If ClnWidth >= ClnPrecision Then
                            ClnType = "NUMBER(" & ClnWidth.ToString & ")"
                        Else
                            ClnType = "NUMBER(" & ClnPrecision.ToString & ")"
                        End If
                    Case "System.Int16"
                        If ClnWidth >= ClnPrecision Then
                            ClnType = "NUMBER(" & ClnWidth.ToString & ")"
                        Else
                            ClnType = "NUMBER(" & ClnPrecision.ToString & ")"
                        End If
                    Case "System.Single"
                        ' Floating and decimal types become NUMBER(precision,scale); with no
                        ' schema values that is NUMBER(38,4).
                        ClnType = "NUMBER(" & ClnPrecision.ToString & "," & ClnScale.ToString & ")"
                    Case "System.DateTime"
                        ' The DATE column receives the "yyyy-MM-dd HH:mm:ss" text written by the
                        ' inserts below.
                        ClnType = "DATE"
                    Case "System.Decimal"
                        ClnType = "NUMBER(" & ClnPrecision.ToString & "," & ClnScale.ToString & ")"
                    Case "System.Double"
                        ClnType = "NUMBER(" & ClnPrecision.ToString & "," & ClnScale.ToString & ")"
                    Case Else
                        ' Any other type is stored as VARCHAR of the reported width.
                        ClnType = "VARCHAR(" & ClnWidth.ToString & ")"
                End Select

                ' A blank name becomes Column1, Column2 and so on; the counter only moves for
                ' blank names.
                If colName Is Nothing Then colName = ""
                If colName.Trim = "" Then
                    colName = "Column" & concreateNumber.ToString
                    concreateNumber += 1
                End If

                query = query & sToken & colName & " " & ClnType
            Next

            ' Closes the column list; a reader with no columns produces "CREATE TABLE name ()".
            query = query & ")"

            'We now have the query completed.  We now need to run the create SQL statement.
            sqlCm = sqlCn.CreateCommand
            ' The CREATE statement runs on its own before any row is read.
            sqlCm.CommandText = query
            sqlCm.ExecuteNonQuery()
            sqlCm.Dispose()
            sqlCm = Nothing

            'set the load start time
            ClsStart = New System.TimeSpan(Now.Hour, Now.Minute, Now.Second)

            bFirstTime = True
            sToken = ""
            ' Each row becomes one "INSERT INTO table VALUES(...); " statement with the values in
            ' schema order.
            While m_dataRead.Read
                ' The per-row builder is cleared so each statement holds only the current row.
                InsertSql.Length = 0
                InsertSql.Append("INSERT INTO " & TableName & " VALUES(")
                bFirstTime = True
                sToken = ""
                ' Reads values by the raw schema column name, without the brackets added for the
                ' CREATE TABLE, because the reader knows the unbracketed name.
                For Each drow In dtSchema.Rows
                    ValueConcatEach.Length = 0
                    If bFirstTime = True Then
                        bFirstTime = False
                        sToken = ""
                    Else
                        sToken = ","
                    End If

                    SrcType = ""
                    SrcType = drow("DataType").ToString
                    colName = ""
                    colName = CStr(drow("ColumnName"))

                    ' Values are formatted by the same schema types used for the column
                    ' definitions; DBNull always becomes NULL.
                    Select Case SrcType

                        Case "System.String"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("'")
                                ' Text is quoted with embedded quotes doubled, so O'Brien is
                                ' written as 'O''Brien'.
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString.Replace("'", "''"))
                                ValueConcatEach.Append("'")
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        Case "System.Int32", "System.Int64"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString)
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        Case "System.Int16"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString)
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        Case "System.Single"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString)
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        Case "System.Decimal"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString)
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        Case "System.Double"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString)
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        Case "System.DateTime", "System.Date"
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("'")
                                ' Dates are written as quoted "yyyy-MM-dd HH:mm:ss" text.
                                ValueConcatEach.Append(Format(m_dataRead.Item(colName), "yyyy-MM-dd HH:mm:ss"))
                                ValueConcatEach.Append("'")
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                        ' Any other type is written as quoted text, like strings.
                        Case Else
                            If Not IsDBNull(m_dataRead.Item(colName)) Then
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("'")
                                ValueConcatEach.Append(m_dataRead.Item(colName).ToString.Replace("'", "''"))
                                ValueConcatEach.Append("'")
                            Else
                                ValueConcatEach.Append(sToken)
                                ValueConcatEach.Append("NULL")
                            End If
                    End Select
                    InsertSql.Append(ValueConcatEach.ToString)
                Next

                ' Each statement ends with "; " so a batch can hold many statements in one
                ' command.
                InsertSql.Append("); ")

                'tack this insert statement onto the existing statements
                ValueConcatAll.Append(InsertSql.ToString)
                ' Counts statements in the current batch, not rows in total.
                myCount += 1

                'if the local counter hits the one hundred mark, we submit
                'this block of insert statements to the database
                If myCount >= CountPerIteratation Then
                    Try
                        ' Sends the 100 statements in one transaction; the return is the count
                        ' ExecuteNonQuery reports.
                        v = RunNonQueryInTransaction(sqlCn, ValueConcatAll.ToString, 30, sErrString)
                        If sErrString Is Nothing Then sErrString = ""
                        If sErrString.Trim <> "" Then
                            ' Errors from a batch are shown in a message box, and loading goes on
                            ' with the next batch.
                            MsgBox(sErrString)
                        End If
                        totalProcessed += v

                        myCount = 0
                        ValueConcatAll.Length = 0

                        ' The statistics entry for "alias: name" is updated with the running total
                        ' after every batch.
                        AddOrUpdateStatistics("DatasetJob", QueryAlias & ": " & QueryName, "Local", JobStatus.JobStatusTypes.Running, totalProcessed, Now, False)

                    Catch ex As Exception
                        msg = "Error in local LoadQueryResultsToCacheDb" & lf & ex.Message
                        Throw New Exception(msg)
                    End Try

                End If
            End While 'next record added

            'Run the remainder of the table data
            If ValueConcatAll.Length > 0 Then
                ' Sends the final partial batch, so 250 rows go as batches of 100, 100 and 50.
                v = RunNonQueryInTransaction(sqlCn, ValueConcatAll.ToString, 30, sErrString)
                If sErrString Is Nothing Then sErrString = ""
                ' Any error text from the last batch is appended to msg, but msg is overwritten by
                ' the summary below.
                msg = msg & lf & sErrString

                totalProcessed += v

                AddOrUpdateStatistics("DatasetJob", QueryAlias & ": " & QueryName, "Local", JobStatus.JobStatusTypes.Running, totalProcessed, Now, False)
            End If

            'set the timespan diff
            ElapseTime = New System.TimeSpan(Now.Hour, Now.Minute, Now.Second)
            'set the status of the job stats to finished
            AddOrUpdateStatistics("DatasetJob", QueryAlias & ": " & QueryName, "Local", JobStatus.JobStatusTypes.FINISHED, totalProcessed, Now, False)

            ' Elapsed seconds are the difference between the start and end times of day.
            sd = ElapseTime.Subtract(ClsStart)
            TmpInt = CInt(sd.TotalSeconds)
            rec_affected = 0
            If totalProcessed > 0 Then
                If TmpInt > 0 Then
                    ' For 250 rows in 4 seconds this gives Math.Round(62.5) = 62, since Math.Round
                    ' rounds halves to even; under one second the rate equals the row count.
                    rec_affected = CInt(Math.Round(totalProcessed / TmpInt, 0))
                Else
                    rec_affected = totalProcessed
                End If
            End If


            ' msg is replaced by the summary, so ExecuteLocalDataSources' error string receives
            ' the load log instead of error text.
            msg = ""
            msg = msg & "LOCAL DATA SOURCE - LOAD LOG"
            msg &= "Query load completed - " & QueryName & " [" & QueryAlias & "]" & lf
            msg = msg & "----------------------------------------------------------------------------" & lf
            msg = msg & "Records loaded:     " & totalProcessed.ToString.PadLeft(12) & lf
            If TmpInt > 0 Then
                msg = msg & "Load time: (sec)    " & TmpInt.ToString.PadLeft(12) & lf
            Else
                msg = msg & "Load time: (sec)    " & "< 1".PadLeft(12) & lf
            End If
            msg = msg & "                    ============" & lf
            msg = msg & "Records per second: " & rec_affected.ToString.PadLeft(12) & lf

        Catch ex As Exception
            ' The failure is wrapped in a new exception whose message starts with any text already
            ' in msg.
            msg = msg & "Error in local LoadQueryResultsToCacheDb" & lf & ex.Message
            Throw New Exception(msg)
        Finally
            If Not sqlCm Is Nothing Then
                sqlCm.Dispose()
                sqlCm = Nothing
            End If

            ' The SQLite connection is closed on every path, so the file is released after each
            ' table load.
            If Not sqlCn Is Nothing Then
                sqlCn.Close()
                sqlCn.Dispose()
                sqlCn = Nothing

            End If
        End Try

        Return totalProcessed

    End Function

    ''' <summary>
    ''' Runs SqlQuery, which may hold many statements, in one transaction on the given connection
    ''' and returns the count ExecuteNonQuery reports. On failure it rolls back, puts the message in
    ''' Errors and returns -1. A Nothing connection returns -1 with Errors left Nothing.
    ''' </summary>
    Public Function RunNonQueryInTransaction(ByVal SQLConn As SQLite.SQLiteConnection, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As Integer
        Dim DatabaseType As String = ""
        Dim QueryId As String = ""
        Dim sqlCom As System.Data.SQLite.SQLiteCommand = Nothing
        Dim TransactObj As SQLite.SQLiteTransaction = Nothing
        Dim retVal As Integer = -1

        ' Errors is reset first, so callers must test it for Nothing as well as blank.
        Errors = Nothing

        Try
            If Not SQLConn Is Nothing Then
                sqlCom = SQLConn.CreateCommand()
                If Not sqlCom Is Nothing Then
                    ' A single transaction makes a batch of INSERTs commit or roll back as a
                    ' whole.
                    TransactObj = SQLConn.BeginTransaction
                    sqlCom.Transaction = TransactObj
                    sqlCom.CommandText = SqlQuery
                    ' In seconds.
                    sqlCom.CommandTimeout = iTimeout

                    'run the command - no readers involved here
                    retVal = sqlCom.ExecuteNonQuery()

                    'commit transaction here
                    TransactObj.Commit()
                End If

            End If


        Catch ex As Exception
            ' The command is released before the rollback.
            If Not sqlCom Is Nothing Then sqlCom.Dispose()
            sqlCom = Nothing
            Errors = ex.Message
            If Not TransactObj Is Nothing Then
                Try
                    ' A failing rollback is ignored so the original error message is kept.
                    TransactObj.Rollback()
                Catch
                End Try
                TransactObj.Dispose()
                TransactObj = Nothing
            End If
        Finally
            If Not sqlCom Is Nothing Then
                sqlCom.Dispose()
            End If
            sqlCom = Nothing
        End Try

        ' -1 signals failure; callers must check Errors, since the value is not otherwise tested
        ' for failure.
        Return retVal

    End Function

    ''' <summary>
    ''' Returns the text stored in DB7570_LAST_REFRESHED in LocalCacheFilePath's CACHE.DB. When the
    ''' file is missing, the query fails or the table is empty, it returns the current time as
    ''' "MM/dd/yyyy hh:mm:ss tt", the same format UpdateCacheDbLastUpdated writes.
    ''' </summary>
    Public Function GetCacheDatabaseLastUpdated() As String
        Dim DBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim dtData As System.Data.DataTable
        Dim ErrString As String = ""
        Dim sql1 As String = ""
        Dim lf As String
        Dim ErrPresent As Boolean = False
        Dim sGoodDate As String
        dtData = Nothing

        ' The fallback value also covers query errors, which are reported through ErrString rather
        ' than thrown.
        sGoodDate = Format(Now, "MM/dd/yyyy hh:mm:ss tt")
        lf = ControlChars.CrLf

        'does the cache file path exist?
        'if not, then return the current datetime
        If Not IO.File.Exists(m_LocalCacheFilePath & "CACHE.DB") Then
            ' With no cache file the current time is returned without opening a database.
            Return Format(Now, "MM/dd/yyyy hh:mm:ss tt")
        End If

        Try
            'create a DBInstance Object
            DBI = New BrasaZa.DatabaseClasses.DBInstance("Data Source=" & m_LocalCacheFilePath & "CACHE.DB;Cache Size=256000;Page Size=2048;Synchronous=Off", ConnectionTypes.SqlLite)
            DBI.Connect()

            m_Log = ""

            ' The table has one column and the first cell of the first row is used.
            sql1 = "SELECT * FROM DB7570_LAST_REFRESHED"
            dtData = DBI.RunQuery(sql1, 7200, ErrString)
            If Not ErrString Is Nothing AndAlso ErrString.Trim <> "" Then
                ErrPresent = True
            End If
            If ErrPresent = False Then
                If Not dtData Is Nothing AndAlso Not dtData.Columns Is Nothing AndAlso Not dtData.Rows Is Nothing AndAlso dtData.Rows.Count > 0 Then
                    ' A DBNull value keeps the current-time fallback.
                    If Not IsDBNull(dtData.Rows(0).Item(0)) Then
                        sGoodDate = CStr(dtData.Rows(0).Item(0))
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception also falls back to the current time instead of being thrown.
            sGoodDate = Format(Now, "MM/dd/yyyy hh:mm:ss tt")
        Finally
            If Not DBI Is Nothing Then
                DBI.Close()
            End If
            DBI = Nothing
        End Try

        Return sGoodDate

    End Function

    ''' <summary>
    ''' Replaces the one-row DB7570_LAST_REFRESHED table in LocalCacheFilePath's CACHE.DB with the
    ''' current time as "MM/dd/yyyy hh:mm:ss tt" and returns that time. Nothing is written when the
    ''' file is missing, and errors are ignored; the current time is returned in every case.
    ''' </summary>
    Public Function UpdateCacheDbLastUpdated() As String
        Dim SQLConn As System.Data.Common.DbConnection
        Dim DBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim ErrString As String = ""
        Dim DropSql As String = ""
        Dim CreateSql As String = ""
        Dim InsSql As String = ""
        Dim lf As String
        Dim dt As System.Data.DataTable = Nothing
        Dim RunErrString As String = ""

        lf = ControlChars.CrLf

        'does the cache file path exist?
        'if not, then return the current datetime
        If Not IO.File.Exists(m_LocalCacheFilePath & "CACHE.DB") Then
            ' Same format that GetCacheDatabaseLastUpdated returns.
            Return Format(Now, "MM/dd/yyyy hh:mm:ss tt")
        End If

        Try
            'create a DBInstance Object
            DBI = New BrasaZa.DatabaseClasses.DBInstance("Data Source=" & m_LocalCacheFilePath & "CACHE.DB;Cache Size=256000;Page Size=2048;Synchronous=Off", ConnectionTypes.SqlLite)
            SQLConn = DBI.Connect()


            m_Log = ""
            ' Drop, create and insert make the table hold exactly one row after each refresh; an
            ' error from a missing table is ignored.
            DropSql = "DROP TABLE DB7570_LAST_REFRESHED"
            CreateSql = "create table DB7570_LAST_REFRESHED (LAST_REFRESHED VARCHAR(50))"
            InsSql = "insert into DB7570_LAST_REFRESHED VALUES('" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "')"

            ' The three statements run in order on the same connection, and their error text is
            ' not checked.
            DBI.RunNonQuery(SQLConn, DropSql, 7200, RunErrString)
            DBI.RunNonQuery(SQLConn, CreateSql, 7200, RunErrString)
            DBI.RunNonQuery(SQLConn, InsSql, 7200, RunErrString)


        Catch ex As Exception

        Finally

            If Not DBI Is Nothing Then
                DBI.Close()
            End If
        End Try

        ' Formatted again here, so the returned time can differ by a moment from the stored one.
        Return (Format(Now, "MM/dd/yyyy hh:mm:ss tt"))

    End Function

    ''' <summary>
    ''' Reads the cache in LocalCacheFilePath; the error text from the full overload is dropped.
    ''' </summary>
    Public Function ReadCacheDatabase(ByVal ShowGUIErrors As Boolean) As System.Data.DataTable
        Dim sBasePath As String = ""
        Return ReadCacheDatabase(m_LocalCacheFilePath, ShowGUIErrors, sBasePath)
    End Function

    ''' <summary>
    ''' Same as above with GUI error messages turned on.
    ''' </summary>
    Public Function ReadCacheDatabase() As System.Data.DataTable
        Dim sBasePath As String = ""
        Return ReadCacheDatabase(m_LocalCacheFilePath, True, sBasePath)
    End Function

    ''' <summary>
    ''' Reads the assembled dataset from CacheDBPathOnly's CACHE.DB (the path must end with a
    ''' separator). It creates the views and join indexes through BuildDatasetSQLStatement, logs the
    ''' generated SQL into m_Log and, when present, into the last-run log events, runs the SELECT,
    ''' and turns SQLite errors into friendlier text. Returns Nothing when the file is missing; SQL
    ''' generation errors are appended to Errs after the query errors.
    ''' </summary>
    Public Function ReadCacheDatabase(ByVal CacheDBPathOnly As String, ByVal ShowGUIErrors As Boolean, ByRef Errs As String) As System.Data.DataTable
        Dim DBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim dtData As System.Data.DataTable

        Dim ErrString As String = ""
        Dim sql1 As String = ""
        Dim lf As String
        Dim MsgString As String = ""
        Dim dlookup As String = ""

        Dim LogEvt As LogEvent
        ErrString = ""

        dtData = Nothing
        lf = ControlChars.CrLf

        'does the cache file path exist?
        If Not IO.File.Exists(CacheDBPathOnly & "CACHE.DB") Then
            ' A missing file returns Nothing with Errs untouched, which is how local-only runs
            ' without any source end up with no data.
            Return dtData
        End If

        Try


            'create a DBInstance Object
            DBI = New BrasaZa.DatabaseClasses.DBInstance("Data Source=" & CacheDBPathOnly & "CACHE.DB;Cache Size=256000;Page Size=2048;Synchronous=Off", ConnectionTypes.SqlLite)
            ' The view and index creation in BuildDatasetSQLStatement needs this open connection.
            DBI.Connect()

            m_Log = ""

            ' Creating the views and indexes is a side effect of this call and changes the cache
            ' file itself.
            sql1 = BuildDatasetSQLStatement(DBI, ShowGUIErrors, ErrString)

            Try
                ' The log now holds the view and index SQL from BuildDatasetSQLStatement followed
                ' by this SELECT.
                m_Log = m_Log & lf & lf
                m_Log = m_Log & "------------------------------------------------------------------" & lf
                m_Log = m_Log & "--  Query submitted to the cache database" & lf
                m_Log = m_Log & "------------------------------------------------------------------" & lf
                m_Log = m_Log & sql1 & lf

                Try
                    ' The query log is added as an event only when a run has left an event
                    ' collection, so it appears alongside the job log.
                    If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                        LogEvt = New LogEvent
                        LogEvt.LogEventDateString = Now.Date.ToShortDateString
                        LogEvt.LogEventDateTime = Now
                        ' The fixed id 999 and job name "DatasetJob" mark this as the cache query
                        ' log entry.
                        LogEvt.LogEventID = 999
                        LogEvt.LogEventJobName = "DatasetJob"
                        LogEvt.LogEventMessage = "BlueSky Cube Query Log: " & lf & lf & LastLog

                        LogEvt.LogEventPID = 0
                        LogEvt.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.Informational

                        m_LastRunZENTAVIOLogEvents.Add(LogEvt)

                    End If
                Catch ex As Exception
                    'dont throw here
                End Try
            Catch ex2 As Exception
            End Try


            'execute the query statement
            dtData = DBI.RunQuery(sql1, 7200, Errs)

            ' RunQuery reports failures through Errs rather than by throwing.
            If Not Errs Is Nothing AndAlso Errs.Trim <> "" Then

                ' The library name is replaced with the display name used in the other log
                ' messages of this class.
                Errs = Errs.Replace("SQLite", "BlueSky Cube")

                m_Log = m_Log & "ERROR: " & Errs & lf
                'a syntax error near FROM is likely caused by a calculated column with an
                'invalid expression; replace it with a clearer runtime error message

                dlookup = "near ""FROM"": syntax error"

                ' Trace for an error ending in "near "FROM": syntax error": the log text is
                ' replaced first. Errs then has every "error" capitalized, so the dlookup
                ' replacement on Errs matches nothing, the hint text is appended, and the last
                ' Replace on "syntax Error" swaps in the explanation of the syntax error.
                If InStr(m_Log, dlookup) > 0 Then
                    m_Log = m_Log.Replace(dlookup, "Empty cube returned due to an error generating the data.")

                    ' Capitalizes every "error" in the message, not just the one in the matched
                    ' phrase.
                    Errs = Errs.Replace("error", "Error")
                    Errs = Errs.Replace(dlookup, "Empty cube returned due to an error generating the data.")
                    MsgString = lf & lf & "Please check the log for specific details.  You may need to turn logging on by turning on the ""Download Run Log"" option in the Workbook Options window" & lf & lf
                    Errs = Errs & MsgString
                    MsgString = lf & "There was a syntax error in the query statement." & lf & "(commonly caused in the conditions, or calculated columns)"
                    Errs = Errs.Replace("near ""FROM"": syntax Error", MsgString)
                End If

                ' The message box appears only when asked; Errs is returned either way.
                If ShowGUIErrors = True Then
                    NorteVo.Globals.bsMessageBox(Errs, Buttons.OK, MsgBoxStyle.Information, "Error")
                End If
            End If


        Catch ex As Exception
            Throw ex
        Finally
            If Not DBI Is Nothing Then
                DBI.Close()
            End If
            DBI = Nothing
        End Try

        ' View-creation errors from BuildDatasetSQLStatement are added after the query errors, on
        ' a new line.
        If Not ErrString Is Nothing AndAlso ErrString.Trim <> "" Then
            Errs = Errs & lf & ErrString
        End If
        Return dtData

    End Function

    ''' <summary>
    ''' Counts the rows the dataset SELECT would return by wrapping it in "SELECT COUNT(*) FROM
    ''' (...)", so the rows are never loaded into memory. Builds the views and indexes and logs the
    ''' query just like ReadCacheDatabase. Returns 0 when the file is missing, the query fails or
    ''' the count cannot be converted.
    ''' </summary>
    Public Function ReadCacheDatabaseRecordCount(ByVal CacheDbPathOnly As String, ByVal ShowGUIErrors As Boolean, ByRef Errs As String) As Integer
        Dim DBI As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim dtData As System.Data.DataTable

        Dim ErrString As String = ""
        Dim sql1 As String = ""
        Dim lf As String
        Dim dlookup As String = ""
        Dim RetVal As Integer = 0
        Dim LogEvt As LogEvent
        ErrString = ""

        dtData = Nothing
        lf = ControlChars.CrLf

        'does the cache file path exist?
        If Not IO.File.Exists(CacheDbPathOnly & "CACHE.DB") Then
            ' Unlike ReadCacheDatabase, a missing file gives 0 rather than Nothing.
            Return 0
        End If

        Try

            'create a DBInstance Object
            DBI = New BrasaZa.DatabaseClasses.DBInstance("Data Source=" & CacheDbPathOnly & "CACHE.DB;Cache Size=256000;Page Size=2048;Synchronous=Off", ConnectionTypes.SqlLite)
            DBI.Connect()

            m_Log = ""

            ' Rebuilds the views and indexes each time, exactly as ReadCacheDatabase does.
            sql1 = BuildDatasetSQLStatement(DBI, ShowGUIErrors, ErrString)

            'this one will create a sub query to just get a count, we dont need all the data in memory
            sql1 = "SELECT COUNT(*) FROM (" & sql1 & ")"

            ' The logged SQL is the wrapped COUNT query, not the plain SELECT.
            Try
                m_Log = m_Log & lf & lf
                m_Log = m_Log & "------------------------------------------------------------------" & lf
                m_Log = m_Log & "--  Query submitted to the cache database" & lf
                m_Log = m_Log & "------------------------------------------------------------------" & lf
                m_Log = m_Log & sql1 & lf

                Try
                    If Not m_LastRunZENTAVIOLogEvents Is Nothing Then
                        LogEvt = New LogEvent
                        LogEvt.LogEventDateString = Now.Date.ToShortDateString
                        LogEvt.LogEventDateTime = Now
                        LogEvt.LogEventID = 999
                        LogEvt.LogEventJobName = "DatasetJob"
                        LogEvt.LogEventMessage = "BlueSky Cube Query Log: " & lf & lf & LastLog

                        LogEvt.LogEventPID = 0
                        LogEvt.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.Informational

                        m_LastRunZENTAVIOLogEvents.Add(LogEvt)

                    End If
                Catch ex As Exception
                    'dont throw here
                End Try
            Catch ex2 As Exception
            End Try


            'execute the query statement
            dtData = DBI.RunQuery(sql1, 7200, Errs)

            ' The same error cleanup as ReadCacheDatabase, with a shorter replacement text for the
            ' syntax error.
            If Not Errs Is Nothing AndAlso Errs.Trim <> "" Then

                Errs = Errs.Replace("SQLite", "BlueSky Cube")

                m_Log = m_Log & "ERROR: " & Errs & lf

                dlookup = "near ""FROM"": syntax error"

                If InStr(m_Log, dlookup) > 0 Then
                    ' Here the phrase is replaced directly in both the log and Errs, since no
                    ' capitalization happens first.
                    m_Log = m_Log.Replace(dlookup, "Empty BlueSky Cube")
                    Errs = Errs.Replace(dlookup, "Empty BlueSky Cube")
                End If

                If ShowGUIErrors = True Then
                    NorteVo.Globals.bsMessageBox(Errs, Buttons.OK, MsgBoxStyle.Information, "Error")
                End If
            End If

            ' The count is the first cell of the first row; a DBNull or failed conversion leaves
            ' 0.
            If Not dtData Is Nothing Then
                If Not dtData.Rows Is Nothing Then
                    If dtData.Rows.Count > 0 Then
                        If Not IsDBNull(dtData.Rows(0).Item(0)) Then
                            Try
                                ' A value that CInt cannot convert is ignored and 0 is returned.
                                RetVal = CInt(dtData.Rows(0).Item(0))
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Not DBI Is Nothing Then
                DBI.Close()
            End If
            DBI = Nothing
        End Try

        ' SQL generation errors are appended after the query errors, as in ReadCacheDatabase.
        If Not ErrString Is Nothing AndAlso ErrString.Trim <> "" Then
            Errs = Errs & lf & ErrString
        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Builds the dataset query over the cache database and, as a side effect, its supporting
    ''' objects. It lists the user tables, creates two indexes per join, then drops and recreates a
    ''' view v&lt;table&gt; for each table, adding UNION ALL rows for join keys missing on one side.
    ''' It returns "SELECT &lt;every column of every table&gt; FROM &lt;join clause from
    ''' GetANSIJoinSQL&gt;" with the primary table's columns first. Returns Nothing when dbi or its
    ''' connection is Nothing.
    ''' </summary>
    Public Function BuildDatasetSQLStatement(ByVal dbi As BrasaZa.DatabaseClasses.DBInstance, ByVal ShowGUIErrors As Boolean, ByRef SQLGenErrors As String) As String
        Dim dqj As JoinObject
        Dim ListOfTables As String = Nothing

        Dim sCln As New System.Text.StringBuilder
        Dim sProjectIrrelevantColumns As New System.Text.StringBuilder
        Dim bFirstTime As Boolean = True
        Dim sSeparator As String = " "
        Dim sSeparator1 As String = " "
        Dim jos As JoinObjects

        Dim alNames As New ArrayList
        Dim ErrString As String = ""
        Dim SQLStatement As String = ""
        Dim iIndx As Integer

        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection
        Dim strCln As String
        Dim ClnName As String

        Dim PrimaryTable As String
        Dim tmpStr1 As New System.Text.StringBuilder
        Dim tfs As BrasaZa.DatabaseClasses.TableObject
        Dim ts As BrasaZa.DatabaseClasses.TableCollection
        Dim sTempName As String
        Dim CreateIndexErrs As String = ""
        Dim TimeSpacer As String = vbTab
        Dim ViewTimeSpacer As String = TimeSpacer
        Dim ExceptTimeSpacer As String = TimeSpacer & TimeSpacer
        Dim UnionHalf As String = ""

        Dim TableUnionFields As New System.Text.StringBuilder

        Dim HalfString As String = ""

        Dim Separator As String = " "

        'if no dbinstance is passed, return nothing immediately
        If dbi Is Nothing Then Return Nothing
        ' Without an open connection no views can be created, so Nothing is returned and callers
        ' run no query.
        If dbi.Connection Is Nothing Then Return Nothing

        'build out list of tables to create aliasnames
        'get all of the tables that have connections
        ts = dbi.GetTablesOnly("*")
        ' The last-refreshed table is skipped here and in every later pass, so it never becomes
        ' part of the dataset.
        For Each tfs In ts
            'ignore the last refresh table
            If IsTableToIgnore(tfs.SimpleTableName) = False Then
                ' These names are used both to guess the primary table and to drive
                ' GetANSIJoinSQL.
                alNames.Add(tfs.SimpleTableName)
            End If
        Next

        'retrieve the base table
        PrimaryTable = GuessPrimaryTable(alNames)
        'the primary table's columns are added first, then the balance of the tables

        Dim FirstTableArray As New ArrayList
        ' First pass takes only the primary table, so its columns lead the SELECT list.
        For Each tfs In ts
            If IsTableToIgnore(tfs.SimpleTableName) = False Then
                If tfs.SimpleTableName.Trim.ToUpper = PrimaryTable.Trim.ToUpper Then
                    sTempName = tfs.SimpleTableName

                    ' Columns are read in schema order from the table's canonical name.
                    fsc = dbi.GetTableSchema(tfs.CanonicalTableName)
                    For Each fs In fsc
                        ' The owning table name is stored on each column so the projection below
                        ' can qualify it.
                        fs.ShortDescription = tfs.SimpleTableName
                        FirstTableArray.Add(fs.Clone)
                    Next
                End If
            End If
        Next
        ' Second pass adds the columns of every other table, in the order the tables were listed.
        For Each tfs In ts
            If IsTableToIgnore(tfs.SimpleTableName) = False Then
                If tfs.SimpleTableName.Trim.ToUpper <> PrimaryTable.Trim.ToUpper Then
                    sTempName = tfs.SimpleTableName

                    fsc = dbi.GetTableSchema(tfs.CanonicalTableName)
                    For Each fs In fsc
                        fs.ShortDescription = tfs.SimpleTableName
                        FirstTableArray.Add(fs.Clone)
                    Next
                End If
            End If
        Next


        ' Each column becomes "<table>.<column via SmartBracket> AS <table>_<column without
        ' spaces>".
        bFirstTime = True
        'build out the column data
        For Each fs In FirstTableArray
            'set the comma for all but the first one
            If bFirstTime = True Then
                bFirstTime = False
            Else
                ' The separator stays ", " for every column after the first.
                sSeparator = ", "
            End If

            'build the select alias columnname(s)
            sProjectIrrelevantColumns.Append(sSeparator)

            strCln = SmartBracket(fs.SimpleColumnName)
            ' Spaces are removed from the alias, so column "Order Id" of table ORD is projected as
            ' ORD_OrderId.
            ClnName = fs.ShortDescription & "_" & fs.SimpleColumnName.Replace(" ", "")
            sProjectIrrelevantColumns.Append(fs.ShortDescription & "." & strCln & " AS " & ClnName & " ")

        Next

        'create the join indexes for each connection
        For Each dqj In Me.m_Document.ConnectionArray
            ' A join without an alias is given the document's next connection alias before its
            ' indexes are named.
            If dqj.Alias Is Nothing Then dqj.Alias = ""
            If dqj.Alias.Trim = "" Then
                dqj.Alias = m_Document.GetNextConnectionAlias(dqj)
            End If
            ' The counter numbers the joins 1, 2, 3 in ConnectionArray order, and CreateIndexes
            ' puts that number in the index names so a table used by several joins gets separate
            ' indexes.
            iIndx += 1
            CreateIndexes(dbi, dqj, iIndx, ShowGUIErrors, CreateIndexErrs)
            ' A "Create Index Errors:" header is appended for every join, even when its index
            ' creation raised no error.
            ErrString = ErrString & ControlChars.CrLf & "Create Index Errors: " & ControlChars.CrLf & CreateIndexErrs
        Next

        ' Builds one view per table, named "v" plus the table name; GetANSIJoinSQL refers to these
        ' views for tables with cross joins.
        bFirstTime = True
        sSeparator1 = " "
        For Each tfs In ts

            'ignore the last refresh table
            If IsTableToIgnore(tfs.SimpleTableName) = False Then
                ' Here ClnName holds the table name, not a column name.
                ClnName = tfs.SimpleTableName
                tmpStr1 = New System.Text.StringBuilder
                ' The view starts with all of the table's own columns under their own names.
                tmpStr1.Append("" & _
                "CREATE VIEW " & _
                "v" & ClnName.Trim & " AS " & vbCrLf & ViewTimeSpacer & "SELECT ")
                'segment out the columns in this table and add to stringbuilder
                fsc = dbi.GetTableSchema(tfs.CanonicalTableName)

                ' The builder is cleared for each table because it is shared by the per-table
                ' passes.
                sCln.Length = 0
                bFirstTime = True
                sSeparator1 = " "
                For Each fs In fsc
                    If bFirstTime = True Then
                        bFirstTime = False
                    Else
                        sSeparator1 = ", "
                    End If
                    'build the select alias columnname(s)
                    sCln.Append(sSeparator1)

                    strCln = SmartBracket(fs.SimpleColumnName)
                    ' Each column keeps its name, written through SmartBracket on both sides of
                    ' AS.
                    sCln.Append(strCln & " AS " & strCln & " ")
                Next

                ' Base part of the view: every row of the table itself.
                tmpStr1.Append(sCln.ToString & vbCrLf)
                tmpStr1.Append(ViewTimeSpacer & "FROM " & ClnName & " " & vbCrLf)
                jos = m_Document.ConnectionArray.GetJoinsForThisAlias(ClnName)
                ' Each join touching this table may add UNION ALL parts to its view.
                For Each dqj In m_Document.ConnectionArray
                    ' Cross join from this table: the added part holds the To table's key
                    ' combinations that are absent from this table, with the non-key columns
                    ' filled by 0 or NULL.
                    If dqj.FromTableAlias.Trim.ToUpper = ClnName.Trim.ToUpper AndAlso dqj.JoinType = cLine.JoinTypes.CrossJoin Then
                        'get half 1 - all from the cross join
                        HalfString = ""
                        HalfString = ViewTimeSpacer & "SELECT "

                        'get fieldnames to use in except list
                        Separator = " "
                        sCln.Length = 0
                        TableUnionFields.Length = 0
                        ' First half: the To table's keys grouped and projected into this table's
                        ' column layout by BuildEXCEPTFieldsList in TOLEFT mode.
                        UnionHalf = BuildEXCEPTFieldsList(tfs.SimpleTableName, "TOLEFT", fsc, dqj)


                        ' The GROUP BY list is the To-side join fields, qualified by the To alias.
                        For Each dqdsqj As DataSetQueryJoin In dqj.DatasetQueryJoinObject
                            TableUnionFields.Append(Separator)

                            strCln = SmartBracket(dqdsqj.ToField)

                            TableUnionFields.Append(dqj.ToTableAlias & "." & strCln)

                            Separator = ", "
                        Next


                        ' Assembles "SELECT <list> FROM <to alias> GROUP BY <to keys>", followed
                        ' by EXCEPT.
                        HalfString = HalfString & UnionHalf & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "FROM " & dqj.ToTableAlias & " " & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "GROUP BY "
                        HalfString = HalfString & TableUnionFields.ToString & vbCrLf
                        ' EXCEPT drops key combinations that this table already has, which the
                        ' second half lists.
                        HalfString = HalfString & ExceptTimeSpacer & "EXCEPT" & vbCrLf

                        'get half 2 - all rows that cant be part of a self join
                        HalfString = HalfString & ViewTimeSpacer & "SELECT "

                        'get fieldnames to use in except list
                        Separator = " "
                        sCln.Length = 0
                        TableUnionFields.Length = 0
                        ' Second half: this table's own keys in the same column layout, in
                        ' FROMLEFT mode, so both halves line up column for column.
                        UnionHalf = BuildEXCEPTFieldsList(tfs.SimpleTableName, "FROMLEFT", fsc, dqj)


                        For Each dqdsqj As DataSetQueryJoin In dqj.DatasetQueryJoinObject
                            TableUnionFields.Append(Separator)

                            strCln = SmartBracket(dqdsqj.FromField)

                            TableUnionFields.Append(dqj.FromTableAlias & "." & strCln)

                            Separator = ", "
                        Next


                        ' Assembles "SELECT <list> FROM <from alias> GROUP BY <from keys>".
                        HalfString = HalfString & UnionHalf & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "FROM " & dqj.FromTableAlias & " " & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "GROUP BY "
                        HalfString = HalfString & TableUnionFields.ToString & vbCrLf

                        'add halfstring 1 and 2 to the existing string

                        tmpStr1.Append("UNION ALL" & vbCrLf)
                        ' The whole key-difference block is added to the view after UNION ALL.
                        tmpStr1.Append(HalfString)

                        HalfString = ""
                    End If
                    ' This table on the To side of a join: the mirror case, adding the From
                    ' table's key combinations that are absent here. Unlike the branch above, it
                    ' does not check the join type.
                    If dqj.ToTableAlias.Trim.ToUpper = ClnName.Trim.ToUpper Then
                        'get half 1 - all from the cross join
                        HalfString = ""
                        HalfString = HalfString & ViewTimeSpacer & "SELECT "

                        'get fieldnames to use in except list
                        Separator = " "
                        sCln.Length = 0
                        TableUnionFields.Length = 0
                        ' FROMRIGHT mode maps this table's ToField columns to the From table's
                        ' FromField values.
                        UnionHalf = BuildEXCEPTFieldsList(tfs.SimpleTableName, "FROMRIGHT", fsc, dqj)


                        For Each dqdsqj As DataSetQueryJoin In dqj.DatasetQueryJoinObject
                            TableUnionFields.Append(Separator)

                            strCln = SmartBracket(dqdsqj.FromField)

                            TableUnionFields.Append(dqj.FromTableAlias & "." & strCln)

                            Separator = ", "
                        Next


                        HalfString = HalfString & UnionHalf & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "FROM " & dqj.FromTableAlias & " " & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "GROUP BY "
                        HalfString = HalfString & TableUnionFields.ToString & vbCrLf
                        HalfString = HalfString & ExceptTimeSpacer & "EXCEPT" & vbCrLf

                        'get half 2 - all rows that cant be part of a self join
                        HalfString = HalfString & ViewTimeSpacer & "SELECT "

                        'get fieldnames to use in except list
                        Separator = " "
                        sCln.Length = 0
                        TableUnionFields.Length = 0
                        ' TORIGHT mode lists this table's own key values for the EXCEPT.
                        UnionHalf = BuildEXCEPTFieldsList(tfs.SimpleTableName, "TORIGHT", fsc, dqj)


                        For Each dqdsqj As DataSetQueryJoin In dqj.DatasetQueryJoinObject
                            TableUnionFields.Append(Separator)

                            strCln = SmartBracket(dqdsqj.ToField)

                            TableUnionFields.Append(dqj.ToTableAlias & "." & strCln)

                            Separator = ", "
                        Next


                        HalfString = HalfString & UnionHalf & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "FROM " & dqj.ToTableAlias & " " & vbCrLf
                        HalfString = HalfString & ViewTimeSpacer & "GROUP BY "
                        HalfString = HalfString & TableUnionFields.ToString & vbCrLf

                        'add halfstring 1 and 2 to the existing string

                        tmpStr1.Append("UNION ALL" & vbCrLf)
                        ' Appended after UNION ALL, like the cross-join block.
                        tmpStr1.Append(HalfString)

                        HalfString = ""

                    End If

                Next
                ' The full CREATE VIEW text is logged before it runs, so a failing view can be
                ' read from LastLog.
                Try
                    m_Log = m_Log & vbCrLf & vbCrLf
                    m_Log = m_Log & "------------------------------------------------------------------" & vbCrLf
                    m_Log = m_Log & "--  CREATE VIEW Query submitted to the cache database" & vbCrLf
                    m_Log = m_Log & "------------------------------------------------------------------" & vbCrLf
                    m_Log = m_Log & tmpStr1.ToString & vbCrLf
                Catch ex As Exception
                    'eat
                End Try

                Try
                    ' The old view is dropped first so the CREATE below can run on an existing
                    ' cache; an error when no view exists is ignored.
                    dbi.RunNonQuery(dbi.DBConnectionObject, "DROP VIEW v" & ClnName.Trim, 120, ErrString)
                Catch ex As Exception
                    'eat it
                End Try
                ' The view is created on the same connection the SELECT will run on.
                dbi.RunNonQuery(dbi.DBConnectionObject, tmpStr1.ToString, 120, ErrString)

                ' Each failure is logged, can be shown, and is handed back through SQLGenErrors,
                ' which keeps the last failing table's text.
                If Not ErrString Is Nothing AndAlso ErrString.Trim <> "" Then
                    m_Log = m_Log & "ERROR:" & ErrString & vbCrLf
                    ' ReadCacheDatabase appends this text to the query errors it returns.
                    SQLGenErrors = ErrString
                    If ShowGUIErrors = True Then
                        NorteVo.Globals.bsMessageBox(ErrString, Buttons.OK, MsgBoxStyle.Information, "Error")
                    End If
                End If
            End If
        Next


        ' True asks for line breaks and tabs in the join clause; alNames holds the same tables as
        ' the column list.
        ListOfTables = GetANSIJoinSQL(True, alNames)

        ' The projection built above is joined to the FROM clause to give the final statement.
        SQLStatement = "SELECT " & sProjectIrrelevantColumns.ToString() & vbCrLf
        SQLStatement = SQLStatement & "FROM " & ListOfTables


        Return SQLStatement

    End Function

    ''' <summary>
    ''' Produces the SELECT list for one half of a view's EXCEPT block, with one entry per column of
    ''' the emulated table in schema order, so both halves have the same width. A column that
    ''' matches a join field in the chosen mode becomes "&lt;alias&gt;.&lt;field&gt; AS
    ''' &lt;field&gt;"; any other column becomes 0 for numeric type names and NULL for all others.
    ''' </summary>
    Private Function BuildEXCEPTFieldsList(ByVal EmulateTableAlias As String, ByVal FromToFlag As String, ByVal fsc As DBInstance.DatabaseClasses.FileStructureCollection, ByVal jo As JoinObject) As String
        'returns a list of columns, either for the fromtable for the left join or the totable of the inner join
        Dim sList As New System.Text.StringBuilder
        Dim sReturn As String = ""
        Dim Separator As String = ""
        Dim FromTableFld As DataSetQueryJoin = Nothing
        Dim fs1 As DBInstance.DatabaseClasses.FileStructure = Nothing
        Dim FieldFound As Boolean = False
        Dim FromField As String = ""
        Dim FromTableAlias As String = ""
        Dim ClnName As String = ""

        ' Walks the emulated table's columns, so the output order matches the view's base SELECT.
        For Each fs1 In fsc

            'run through the DataSetQueryJoinObject and replace all
            'references to anything from the fromtable with a null
            FieldFound = False
            FromField = ""
            FromTableAlias = ""
            For Each FromTableFld In jo.DatasetQueryJoinObject
                ' The mode says which side of the join the column is matched on and which side's
                ' field and alias supply the value.
                Select Case FromToFlag
                    ' FROMLEFT: matched on FromField and taken from the From table's own
                    ' FromField.
                    Case "FROMLEFT"
                        If FromTableFld.FromField.Trim.ToUpper = fs1.SimpleColumnName.Trim.ToUpper Then
                            FromField = FromTableFld.FromField
                            FromTableAlias = jo.FromTableAlias
                            FieldFound = True
                            Exit For
                        End If
                    ' TOLEFT: matched on FromField but taken from the To table's ToField, so the
                    ' To table's keys fill the From table's key columns.
                    Case "TOLEFT"
                        If FromTableFld.FromField.Trim.ToUpper = fs1.SimpleColumnName.Trim.ToUpper Then
                            FromField = FromTableFld.ToField
                            FromTableAlias = jo.ToTableAlias
                            FieldFound = True
                            Exit For
                        End If
                    ' FROMRIGHT: matched on ToField but taken from the From table's FromField.
                    Case "FROMRIGHT"
                        If FromTableFld.ToField.Trim.ToUpper = fs1.SimpleColumnName.Trim.ToUpper Then
                            FromField = FromTableFld.FromField
                            FromTableAlias = jo.FromTableAlias
                            FieldFound = True
                            Exit For
                        End If
                    ' TORIGHT: matched on ToField and taken from the To table's own ToField.
                    Case "TORIGHT"
                        If FromTableFld.ToField.Trim.ToUpper = fs1.SimpleColumnName.Trim.ToUpper Then
                            FromField = FromTableFld.ToField
                            FromTableAlias = jo.ToTableAlias
                            FieldFound = True
                            Exit For
                        End If
                End Select

            Next

            ' Matching is trimmed and case-insensitive, and the first matching join field wins.
            If FieldFound = True Then
                sList.Append(Separator)

                ClnName = SmartBracket(FromField)

                ' The value is named after the chosen field, written through SmartBracket on both
                ' sides of AS.
                sList.Append(FromTableAlias & "." & ClnName & " AS " & ClnName & " ")
            Else
                sList.Append(Separator)
                ' Non-key columns get a typed placeholder: 0 for these numeric type names, NULL
                ' for any other type.
                Select Case fs1.Datatype.ToUpper
                    Case "NUMBER"
                        sList.Append("0")
                    Case "DECIMAL"
                        sList.Append("0")
                    Case "DOUBLE"
                        sList.Append("0")
                    Case "FLOAT"
                        sList.Append("0")
                    Case "INT"
                        sList.Append("0")
                    Case "INTEGER"
                        sList.Append("0")
                    Case "LONG"
                        sList.Append("0")
                    Case "REAL"
                        sList.Append("0")
                    Case "NUMERIC"
                        sList.Append("0")
                    Case Else
                        sList.Append("NULL")
                End Select
            End If

            ' Set after the first column, so only later entries get a leading comma.
            Separator = ", "

        Next
        sReturn = sList.ToString
        Return sReturn
    End Function
    ''' <summary>
    ''' True only for the DB7570_LAST_REFRESHED table written by UpdateCacheDbLastUpdated, compared
    ''' case-insensitively; Nothing gives False.
    ''' </summary>
    Private Function IsTableToIgnore(ByVal TableName As String) As Boolean
        If TableName Is Nothing Then Return False
        If TableName.ToUpper = "DB7570_LAST_REFRESHED" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns HowMany NULLs joined by ", ", so 3 gives "NULL, NULL, NULL"; 0 or a negative count
    ''' gives "".
    ''' </summary>
    Private Function BuildListOfNULLColumns(ByVal HowMany As Integer) As String
        Dim sRet As String = ""
        Dim i As Integer = 0
        Dim sSeparator As String = ""
        ' Zero returns early; a negative count also gives "" because the loop below does not run.
        If HowMany = 0 Then Return ""
        If HowMany = 1 Then Return "NULL"
        sRet = ""
        ' The separator is empty for the first NULL and ", " after it.
        For i = 1 To HowMany
            sRet = sRet & sSeparator & "NULL"
            sSeparator = ", "
        Next
        Return sRet
    End Function

    ''' <summary>
    ''' Creates two indexes for one join in the cache database: "&lt;FromAlias&gt;INDEX&lt;n&gt;" on
    ''' the From table's join fields and "&lt;ToAlias&gt;INDEX&lt;n&gt;" on the To table's. Each is
    ''' dropped first so a rebuild can recreate it. SQL is logged, errors are logged, accumulated in
    ''' CreateIndexErrs and optionally shown, and exceptions are swallowed.
    ''' </summary>
    Private Sub CreateIndexes(ByVal dbi As BrasaZa.DatabaseClasses.DBInstance, ByVal jo As JoinObject, ByVal IncrementValue As Integer, ByVal ShowGUIErrors As Boolean, ByRef CreateIndexErrs As String)
        Dim fObj As DataSetQueryJoin = Nothing
        Dim sep As String = ""
        Dim sInsSurSql As String = ""
        Dim InsurSql As String = ""
        Dim cName As String = ""
        Dim lf As String = ControlChars.CrLf
        Dim ErrString As String = ""

        Try
            m_Log = m_Log & lf & lf
            m_Log = m_Log & "------------------------------------------------------------------" & lf
            m_Log = m_Log & "--  CREATE INDEX's submitted to the cache database" & lf
            m_Log = m_Log & "------------------------------------------------------------------" & lf

            'create index on fromtable(fromtable_field1, fromtable_field2)
            sep = ""
            InsurSql = ""
            ' For join number 2 from ORD it starts "CREATE INDEX ORDINDEX2 ON ORD(", with the join
            ' fields passed through SmartBracket and joined by commas.
            sInsSurSql = "CREATE INDEX " & jo.FromTableAlias.Trim() & "INDEX" & IncrementValue.ToString & " ON " & jo.FromTableAlias.Trim & "("
            For Each fObj In jo.DatasetQueryJoinObject
                cName = SmartBracket(fObj.FromField)
                InsurSql = InsurSql & sep & cName
                sep = ","
            Next
            sInsSurSql = sInsSurSql & InsurSql & ")"
            Try
                m_Log = m_Log & sInsSurSql & lf
            Catch ex As Exception
                'eat
            End Try

            ' The drop error when no such index exists is ignored.
            Try
                dbi.RunNonQuery(dbi.DBConnectionObject, "DROP INDEX " & jo.FromTableAlias.Trim() & "INDEX" & IncrementValue.ToString, 7200, ErrString)
            Catch ex As Exception
            End Try

            ' The error check below reads ErrString after this call.
            dbi.RunNonQuery(dbi.DBConnectionObject, sInsSurSql, 7200, ErrString)

            ' Failures are recorded and shown but do not stop the To-side index below.
            If Not ErrString Is Nothing AndAlso ErrString.Trim <> "" Then
                m_Log = m_Log & "ERROR: " & ErrString & lf
                CreateIndexErrs = CreateIndexErrs & ErrString & lf
                If ShowGUIErrors = True Then
                    NorteVo.Globals.bsMessageBox(ErrString, Buttons.OK, MsgBoxStyle.Information, "Error")
                End If
            End If

            'create index on totable(totable_field1, totable_field2)
            sep = ""
            InsurSql = ""
            ' Same pattern on the To side, using the same join number.
            sInsSurSql = "CREATE INDEX " & jo.ToTableAlias.Trim & "INDEX" & IncrementValue.ToString & " ON " & jo.ToTableAlias.Trim & "("
            For Each fObj In jo.DatasetQueryJoinObject
                cName = SmartBracket(fObj.ToField)
                InsurSql = InsurSql & sep & cName
                sep = ","
            Next

            sInsSurSql = sInsSurSql & InsurSql & ")"
            Try
                m_Log = m_Log & sInsSurSql & lf
            Catch ex As Exception
                'eat
            End Try

            Try
                dbi.RunNonQuery(dbi.DBConnectionObject, "DROP INDEX " & jo.ToTableAlias.Trim & "INDEX" & IncrementValue.ToString, 7200, ErrString)
            Catch ex As Exception
            End Try

            ' The To-side index is created whether or not the From-side one succeeded.
            dbi.RunNonQuery(dbi.DBConnectionObject, sInsSurSql, 7200, ErrString)

            If Not ErrString Is Nothing AndAlso ErrString.Trim <> "" Then
                m_Log = m_Log & "ERROR: " & ErrString & lf
                CreateIndexErrs = CreateIndexErrs & ErrString & lf
                If ShowGUIErrors = True Then
                    NorteVo.Globals.bsMessageBox(ErrString, Buttons.OK, MsgBoxStyle.Information, "Error")
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds the FROM clause of the dataset query. It starts with the primary table's view
    ''' "v&lt;primary&gt; AS "&lt;primary&gt;"", then, for each pair of distinct aliases joined in
    ''' ConnectionArray, appends the join keyword and the table to attach with its ON conditions
    ''' joined by AND. Tables that take part in a cross join are attached through their
    ''' v&lt;table&gt; view, others by their base name.
    ''' </summary>
    Public Function GetANSIJoinSQL(ByVal InclNewLines As Boolean, ByVal AliasesList As ArrayList) As String
        Dim jo As JoinObject
        Dim JoinSQL As String = ""

        Dim newline As String = ""
        Dim spacer As String = ""
        Dim spacer2 As String = ""
        Dim LatJo As JoinObject
        Dim jos As JoinObjects
        Dim nJos As New JoinObjects
        Dim AliasImp As New Hashtable
        Dim PrimaryTable As String = ""
        Dim TempTbl As String = ""
        Dim TempTbl2 As String = ""
        Dim IsFirstTime As Boolean = True
        Dim NotJoin As Boolean = False
        Dim uList As ArrayList
        Dim aList As ArrayList
        Dim TableLink As String = ""
        Dim WherePart As String = ""
        Dim TableAlias As String = ""
        Dim TableAliasLinker As String = ""

        'AliasesList is an array list of aliases that needs to be included in the joins

        If AliasesList Is Nothing Then AliasesList = New ArrayList
        ' InclNewLines adds CRLF and tab indentation; without it the parts are separated by single
        ' spaces.
        If InclNewLines Then newline = ControlChars.CrLf

        If InclNewLines Then
            spacer = vbTab
        End If
        If InclNewLines Then
            spacer2 = vbTab & vbTab
        End If

        'now we have the unique list of aliases with the priority sorted list of joins
        'the first one is always the primary table
        uList = GetUniquePrioritySortedAliasList(AliasesList)
        ' A copy of the list is walked as the second table of each pair.
        aList = CType(uList.Clone, ArrayList)

        ' The primary table always comes first because the SELECT list from
        ' BuildDatasetSQLStatement starts with its columns.
        PrimaryTable = GuessPrimaryTable(AliasesList)

        'next create the first table in the join
        TableLink = "v" & PrimaryTable & " AS """ & PrimaryTable & """ " & newline
        ' The primary table is always taken through its view, so rows added by the view's UNION
        ' ALL parts are included.
        JoinSQL = TableLink

        WherePart = ""
        If Not uList Is Nothing Then
            If uList.Count > 0 Then
                ' Every alias is paired with every other alias, and a pair contributes only when
                ' ConnectionArray has joins between the two.
                For Each TableAlias In uList
                    'run through the list and see if all of the tables and aliases can be joined
                    'to something already in the list
                    For Each TableAliasLinker In aList
                        ' An alias is never paired with itself.
                        If TableAlias <> TableAliasLinker Then
                            ' Joins between the two aliases as returned by ConnectionArray;
                            ' Nothing is treated as none.
                            nJos = m_Document.ConnectionArray.GetJoinsForTheseAliases(TableAlias, TableAliasLinker)
                            If nJos Is Nothing Then nJos = New JoinObjects
                            If nJos.Count > 0 Then
                                WherePart = ""
                                ' The join keyword comes from the first join of the pair only; a
                                ' cross join is written as LEFT OUTER JOIN.
                                JoinSQL = JoinSQL & spacer & " " & GetSQLFormattedWordyJoinTypeSyntax(nJos(0)) & " "
                                IsFirstTime = True
                                For Each jo In nJos

                                    For Each dqdsqj As DataSetQueryJoin In jo.DatasetQueryJoinObject
                                        TempTbl = ""
                                        ' When neither side is the primary table, the linker is
                                        ' attached only once the first alias has already been
                                        ' attached.
                                        If (TableAliasLinker <> PrimaryTable) And (TableAlias <> PrimaryTable) Then
                                            If Not AliasImp(TableAlias) Is Nothing Then
                                                TempTbl = TableAliasLinker
                                            End If
                                        ElseIf TableAliasLinker <> PrimaryTable Then
                                            ' The first alias is the primary table here, so the
                                            ' other side is the one attached.
                                            TempTbl = TableAliasLinker
                                        Else
                                            ' The linker is the primary table, so the first alias
                                            ' is attached.
                                            TempTbl = TableAlias
                                        End If


                                        ' A blank table name means nothing in this pair is
                                        ' attached yet, so no ON text is added.
                                        If TempTbl.Trim <> "" Then
                                            'we now have a table that needs linkage info attached to it
                                            NotJoin = False
                                            ' Decides whether the attached table needs its view:
                                            ' any cross join involving it selects the v<table>
                                            ' form.
                                            jos = m_Document.ConnectionArray.GetJoinsForThisAlias(TempTbl)
                                            For Each LatJo In jos
                                                If LatJo.JoinType = cLine.JoinTypes.CrossJoin Then
                                                    NotJoin = True
                                                    Exit For
                                                End If
                                            Next

                                            JoinSQL = JoinSQL & WherePart
                                            ' The table and ON keyword are written only once per
                                            ' pair; later join fields just add conditions.
                                            If IsFirstTime = True Then
                                                Try
                                                    ' Records the attached table so a later pair without
                                                    ' the primary table can link through it.
                                                    If AliasImp(TempTbl) Is Nothing Then
                                                        AliasImp.Add(TempTbl, TempTbl)
                                                    End If
                                                Catch ex As Exception

                                                End Try
                                                ' Cross-joined tables use their view so the key rows
                                                ' added there take part in the join.
                                                If NotJoin = True Then
                                                    JoinSQL = JoinSQL & "v" & TempTbl & " AS """ & TempTbl & """"
                                                Else
                                                    JoinSQL = JoinSQL & TempTbl & " AS """ & TempTbl & """"
                                                End If
                                                JoinSQL = JoinSQL & " ON "
                                                IsFirstTime = False
                                            End If


                                            ' Each condition is "<from alias>.<FromField> = <to
                                            ' alias>.<ToField>", with the fields passed through
                                            ' SmartBracket.
                                            TempTbl2 = SmartBracket(dqdsqj.FromField)

                                            JoinSQL = JoinSQL & jo.FromTableAlias & "." & TempTbl2
                                            JoinSQL = JoinSQL & " = "
                                            TempTbl2 = SmartBracket(dqdsqj.ToField)

                                            JoinSQL = JoinSQL & jo.ToTableAlias & "." & TempTbl2


                                            ' Set after the first condition, so each later
                                            ' condition is preceded by " AND " plus a line break.
                                            WherePart = " AND " & newline & spacer

                                        End If

                                    Next

                                Next
                                ' Ends the pair's join text with a line break when InclNewLines is
                                ' set.
                                JoinSQL = JoinSQL & newline

                            End If
                        End If

                    Next

                Next

            End If

        End If

        Return JoinSQL

    End Function

    ''' <summary>
    ''' Builds a full outer join of the join's two tables as the UNION of two LEFT OUTER JOINs, one
    ''' from each side, with every column of both tables projected as
    ''' "&lt;alias&gt;_&lt;column&gt;". UNION removes the rows that both halves produce.
    ''' </summary>
    Private Function BuildFullOuterJoinQuery(ByVal dbi As BrasaZa.DatabaseClasses.DBInstance, ByVal jo As JoinObject, ByVal InclNewLines As Boolean) As String
        Dim sRet As String = ""
        Dim sb As New System.Text.StringBuilder
        Dim joinField As DataSetQueryJoin
        Dim IsFirstTime As Boolean = True
        Dim Separator As String = ""
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection

        Dim LeftJoined1 As String = ""
        Dim LeftJoined2 As String = ""
        Dim newLine As String
        Dim sqlOrderBy As String = ""

        If InclNewLines Then
            newLine = ControlChars.CrLf
        Else
            newLine = " "
        End If

        sRet = ""

        'fromtable
        fsc = dbi.GetTableSchema(jo.FromTableAlias)
        ' Columns of the From table come first, then the To table's, in schema order.
        For Each fs In fsc
            'set the comma for all but the first one
            If IsFirstTime = True Then
                IsFirstTime = False
            Else
                Separator = ", "
            End If

            'build the select alias columnname(s)
            sb.Append(Separator)


            ' Each column is written as alias.column AS "alias_column", with the alias in double
            ' quotes.
            sb.Append(jo.FromTableAlias.Trim & "." & fs.SimpleColumnName & " AS """ & jo.FromTableAlias & "_" & fs.SimpleColumnName & """ ")
        Next

        fsc = dbi.GetTableSchema(jo.ToTableAlias)
        For Each fs In fsc
            'set the comma for all but the first one
            If IsFirstTime = True Then
                IsFirstTime = False
            Else
                Separator = ", "
            End If

            'build the select alias columnname(s)
            sb.Append(Separator)


            sb.Append(jo.ToTableAlias.Trim & "." & fs.SimpleColumnName & " AS """ & jo.ToTableAlias & "_" & fs.SimpleColumnName & """ ")
        Next

        sqlOrderBy = ""

        ' First half: From table LEFT OUTER JOIN To table, keeping From rows that have no match.
        LeftJoined1 = "SELECT " & sb.ToString & newLine & " FROM " & jo.FromTableAlias.Trim & newLine
        ' The join condition is built from every join field pair, joined with AND.
        LeftJoined1 = LeftJoined1 & "     LEFT OUTER JOIN " & jo.ToTableAlias.Trim & " ON " & newLine & "                     "

        For Each joinField In jo.DatasetQueryJoinObject
            LeftJoined1 &= sqlOrderBy
            LeftJoined1 = LeftJoined1 & jo.ToTableAlias & "." & joinField.ToField
            LeftJoined1 &= " = "
            LeftJoined1 = LeftJoined1 & jo.FromTableAlias & "." & joinField.FromField

            sqlOrderBy = " AND " & newLine & "                "
        Next

        sqlOrderBy = ""
        ' Second half: To table LEFT OUTER JOIN From table, with the same column list, so To rows
        ' without a match are kept as well.
        LeftJoined2 = "SELECT " & sb.ToString & newLine & " FROM " & jo.ToTableAlias.Trim & newLine
        LeftJoined2 = LeftJoined2 & "     LEFT OUTER JOIN " & jo.FromTableAlias.Trim & " ON " & newLine & "                     "

        For Each joinField In jo.DatasetQueryJoinObject
            LeftJoined2 &= sqlOrderBy
            LeftJoined2 = LeftJoined2 & jo.FromTableAlias & "." & joinField.FromField
            LeftJoined2 &= " = "
            LeftJoined2 = LeftJoined2 & jo.ToTableAlias & "." & joinField.ToField

            sqlOrderBy = " AND " & newLine & "                "
        Next

        ' UNION rather than UNION ALL, so matched rows produced by both halves appear once.
        sRet = LeftJoined1 & newLine & " UNION " & newLine & LeftJoined2

        Return sRet

    End Function

    ''' <summary>
    ''' Returns the aliases without duplicates, with the guessed primary table first. The rest
    ''' follow in Hashtable enumeration order, which is not the input order. An empty input gives a
    ''' list holding only whatever GuessPrimaryTable returns, which is "" in that case.
    ''' </summary>
    Public Function GetUniquePrioritySortedAliasList(ByVal AliasesList As ArrayList) As ArrayList
        Dim FirstTable As String = ""

        Dim AliasImp As New Hashtable
        Dim sAlias As String
        Dim AliasRet As New ArrayList
        Dim empty As New ArrayList

        If AliasesList Is Nothing Then AliasesList = New ArrayList

        ' A duplicate alias makes Hashtable.Add throw, and the Catch drops it.
        For Each sAlias In AliasesList
            Try
                AliasImp.Add(sAlias, sAlias)
            Catch ex As Exception

            End Try
        Next

        ' The primary table is added first whether or not it was in the input list.
        FirstTable = GuessPrimaryTable(AliasesList)
        AliasRet.Add(FirstTable)
        ' Hashtable order is not insertion order, so the other aliases can come out in any order.
        For Each sAlias In AliasImp.Values
            If sAlias <> FirstTable Then
                AliasRet.Add(sAlias)
            End If
        Next

        Return AliasRet

    End Function

    ''' <summary>
    ''' Maps a join type to its SQL keyword; a cross join is written as LEFT OUTER JOIN, and unknown
    ''' types fall back to INNER JOIN.
    ''' </summary>
    Private Function GetSQLFormattedWordyJoinTypeSyntax(ByVal j As JoinObject) As String
        Dim WordyJoinType As String = "INNER JOIN"
        Select Case j.JoinType
            Case cLine.JoinTypes.InnerJoin
                WordyJoinType = "INNER JOIN"
            Case cLine.JoinTypes.LeftOuterJoin
                WordyJoinType = "LEFT OUTER JOIN"
            Case cLine.JoinTypes.RightOuterJoin
                WordyJoinType = "RIGHT OUTER JOIN"
            ' The rows that a cross join adds come from the v<table> views, so a plain LEFT OUTER
            ' JOIN is enough in the SQL.
            Case cLine.JoinTypes.CrossJoin
                WordyJoinType = "LEFT OUTER JOIN"
            ' Any other type keeps the INNER JOIN default.
            Case Else

        End Select

        Return WordyJoinType

    End Function

    ''' <summary>
    ''' Picks the table the dataset query starts from. A single unique alias is returned as is.
    ''' Otherwise each alias is counted once for every join between listed tables in which its side
    ''' is marked "MANY", and the highest count wins. When no side is "MANY" the first alias of the
    ''' input is used; an empty input, or no ConnectionArray, gives "".
    ''' </summary>
    Public Function GuessPrimaryTable(ByVal AliasesList As ArrayList) As String
        Dim LeftCount As New Hashtable  'keyvalue pair
        Dim LeftOnceCount As Integer
        Dim PrimaryLeftCandidate As String
        Dim j As JoinObject
        Dim UniqueAlias As New Hashtable
        Dim UniqueAliasArray As ArrayList
        Dim TableAliasName As String = ""

        LeftOnceCount = 0
        PrimaryLeftCandidate = ""

        ' Without a ConnectionArray no guess is possible, so "" is returned.
        If m_Document.ConnectionArray Is Nothing Then Return ""
        If AliasesList Is Nothing Then AliasesList = New ArrayList

        'first populate the unique list (this will become the list of tables)
        For Each TableAliasName In AliasesList
            Try
                UniqueAlias.Add(TableAliasName, TableAliasName)
            Catch ex As Exception
            End Try
        Next

        'if the unique list has only one table in it, then this is the primary table
        If UniqueAlias.Keys.Count = 1 Then
            ' With exactly one unique table there is nothing to compare, so it is the primary
            ' table.
            UniqueAliasArray = New ArrayList
            For Each TableAliasName In UniqueAlias.Values
                UniqueAliasArray.Add(TableAliasName)
            Next
            If UniqueAliasArray.Count = 1 Then
                Return CStr(UniqueAliasArray(0))
            End If
        End If

        'if they matched a join in the table list, then we increment the hashtable count for that alias
        For Each j In m_Document.ConnectionArray
            ' Only joins whose both ends are in the given list are counted.
            If Not UniqueAlias(j.FromTableAlias) Is Nothing And Not UniqueAlias(j.ToTableAlias) Is Nothing Then
                ' Level text is compared case-insensitively, so "Many" counts too.
                If j.JoinToTableLevel.ToUpper = "MANY" Then
                    Try
                        ' Add throws when the alias already has a count, and the Catch increments
                        ' that count instead; for example ORD on the many side of joins to CUST
                        ' and PROD ends with 2.
                        LeftCount.Add(j.ToTableAlias, 1)
                    Catch ex As Exception
                        ' Second and later "MANY" joins for the same alias arrive here.
                        LeftCount(j.ToTableAlias) = CInt(LeftCount(j.ToTableAlias)) + 1
                    End Try
                End If
                If j.JoinFromTableLevel.ToUpper = "MANY" Then
                    Try
                        LeftCount.Add(j.FromTableAlias, 1)
                    Catch ex As Exception
                        LeftCount(j.FromTableAlias) = CInt(LeftCount(j.FromTableAlias)) + 1
                    End Try
                End If

            End If
        Next

        ' The comparison is strictly greater, so on a tie the alias reached first in Hashtable
        ' order is kept.
        For Each TableAliasName In LeftCount.Keys
            ' Starts from 0, so only aliases with at least one "MANY" side can win here.
            If CInt(LeftCount(TableAliasName)) > LeftOnceCount Then
                LeftOnceCount = CInt(LeftCount(TableAliasName))
                PrimaryLeftCandidate = TableAliasName
            End If
        Next
        ' No "MANY" sides at all: the first alias of the input list becomes the primary table.
        If PrimaryLeftCandidate.Trim = "" Then
            If AliasesList.Count > 0 Then
                PrimaryLeftCandidate = CStr(AliasesList(0))
            End If
        End If

        Return PrimaryLeftCandidate

    End Function

    ''' <summary>
    ''' Checks a multi-query document before compiling: every join must have at least one join
    ''' column, and every query must have a query document and at least one join on its alias.
    ''' Returns the messages in a list, empty when all is well; documents with one query or none are
    ''' not checked.
    ''' </summary>
    Public Function ValidateForRuntime() As ArrayList
        Dim erReturn As New ArrayList
        Dim Errs As String = ""
        Dim dsq As QueryDesignObjects.DatasetQuery
        Dim dqj As DataSetQueryJoin = Nothing
        Dim jo As JoinObject = Nothing
        Dim jos As JoinObjects = Nothing
        Dim lf As String = ControlChars.CrLf
        dsq = Nothing

        'if there is less than two in there dont bother with this validation
        If m_Document.DatasetArray.Count <= 1 Then Return erReturn


        'every join must have at least one join column defined
        For Each jo In m_Document.ConnectionArray
            ' A join with no column pairs could not produce an ON condition or index columns.
            If jo.DatasetQueryJoinObject.Count = 0 Then
                Errs = ""
                Errs = Errs & "There are no join columns defined for the join " & lf
                Errs = Errs & "from " & jo.FromTableAlias & " to " & jo.ToTableAlias & lf
                erReturn.Add(Errs)
            End If
        Next

        'Every table must have a join or datasource defined
        For Each dsq In m_Document.DatasetArray
            ' A missing query document is reported, and the join check below still runs for that
            ' query.
            If dsq.QueryDoc Is Nothing Then
                Errs = ""
                Errs = Errs & "No query defined for " & dsq.Name & " (" & dsq.Alias & ")" & lf
                erReturn.Add(Errs)
            End If
            ' Joins are looked up by the query's alias, the same name the cache tables carry.
            jos = m_Document.ConnectionArray.GetJoinsForThisAlias(dsq.Alias)
            If jos Is Nothing Then jos = New JoinObjects
            ' An unjoined query is rejected, since the dataset query joins all tables.
            If jos.Count = 0 Then
                Errs = ""
                Errs = Errs & "The query " & dsq.Name & " (" & dsq.Alias & ") does not " & lf
                Errs = Errs & "have any joins attached.  Every query must be joined to something" & lf
                erReturn.Add(Errs)
            End If
        Next

        Return erReturn


    End Function

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Writes the whole stream to sFullPath after deleting any existing file. A Nothing stream
    ''' writes nothing, and write errors are swallowed, so callers check File.Exists afterwards as
    ''' the download code does.
    ''' </summary>
    Private Sub DumpMemoryStreamToFile(ByVal sFullPath As String, ByVal ms As MemoryStream)
        Dim gFile As FileStream = Nothing
        Try
            If Not ms Is Nothing Then
                ' A failed delete is ignored; FileMode.Create below truncates the file anyway.
                If System.IO.File.Exists(sFullPath) Then
                    Try
                        System.IO.File.Delete(sFullPath)
                    Catch ex As Exception
                        'eat
                    End Try
                End If
                gFile = New FileStream(sFullPath, FileMode.Create)
                ' WriteTo writes the whole buffer regardless of the stream's Position.
                ms.WriteTo(gFile)
                If Not gFile Is Nothing Then
                    gFile.Flush()
                    gFile.Close()
                    gFile = Nothing
                End If
            End If
        Catch ex As Exception
            ' On error the partly written file is closed but left in place.
            If Not gFile Is Nothing Then gFile.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the index of the statistics entry with the given job name and object name, or -1.
    ''' The collection must not be Nothing, which AddOrUpdateStatistics ensures before calling. With
    ''' duplicates the last match's index is returned, since the loop does not stop early.
    ''' </summary>
    Private Function GetJobStatistic(ByVal JobName As String, ByVal JobObj As String) As Integer
        Dim jStat As JobStatistics
        Dim nIndx As Integer = -1
        ' Both fields must match; the comparison is case-sensitive.
        For Each jStat In m_LastRunZENTAVIOJobStatistics
            If jStat.JobName = JobName And jStat.ObjectName = JobObj Then
                nIndx = m_LastRunZENTAVIOJobStatistics.IndexOf(jStat)
            End If
        Next
        Return nIndx
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised when a compile returns any CompileErrors entry; no run follows.
    ''' </summary>
    Public Event CompilerErrorEvent(ByVal cro As PelreTo.PririRia.CompilationReturnObject)

    ''' <summary>
    ''' Carries the full CACHE.DB path on success, or "Error:  " plus the message when the
    ''' completion step throws.
    ''' </summary>
    Public Event DatasetResultsCompletedEvent(ByVal CacheDbPath As String)

    ''' <summary>
    ''' Raised for run failures, a Nothing compile result, a cancelled run and a run with no data;
    ''' only the message of the original exception is kept.
    ''' </summary>
    Public Event DatasetExceptionEvent(ByVal ex As Exception)

    ''' <summary>
    ''' An empty message with False is sent to clear the progress display.
    ''' </summary>
    Public Event UpdateProgress(ByVal msg As String, ByVal ShowProgress As Boolean)

#End Region

#Region "Statistics and Logging"

    ''' <summary>
    ''' Records progress of one query load under JobName and JobObj, creating the statistics
    ''' collection and the entry on first use. An existing entry gets its status and record count
    ''' updated, its start time reset when UpdateStartTime is set, and its elapsed seconds and
    ''' records per second recomputed. Always returns True.
    ''' </summary>
    Public Function AddOrUpdateStatistics(ByVal JobName As String, ByVal JobObj As String, ByVal JobObjType As String, ByVal JobObjStatus As JobStatus.JobStatusTypes, ByVal JobObjRecordCount As Long, ByVal JobObjCurTime As DateTime, ByVal UpdateStartTime As Boolean) As Boolean
        Dim oDiff As Long
        Dim nIndx As Integer = -1
        Dim iJobStat As JobStatistics
        Dim RecordsPerSecond As Long

        ' The collection is created lazily because ExecuteDataset and CompileScheduledDataset
        ' reset it to Nothing.
        If m_LastRunZENTAVIOJobStatistics Is Nothing Then m_LastRunZENTAVIOJobStatistics = New JobStatisticsCollection


        If Not m_LastRunZENTAVIOJobStatistics Is Nothing Then
            ' Entries are matched on job name and object name; LoadQueryResultsToCacheDb uses
            ' "alias: name" as the object name.
            nIndx = GetJobStatistic(JobName, JobObj)
            ' An existing entry is updated in place rather than added again.
            If nIndx >= 0 Then
                m_LastRunZENTAVIOJobStatistics(nIndx).JobName = JobName
                m_LastRunZENTAVIOJobStatistics(nIndx).ObjectName = JobObj
                m_LastRunZENTAVIOJobStatistics(nIndx).ObjectType = JobObjType
                m_LastRunZENTAVIOJobStatistics(nIndx).ObjectStatus = JobObjStatus
                m_LastRunZENTAVIOJobStatistics(nIndx).RecordCount = JobObjRecordCount
                ' ExecuteLocalDataSources passes True for its initial zero-count call, so the
                ' timing restarts when a query begins.
                If UpdateStartTime Then
                    m_LastRunZENTAVIOJobStatistics(nIndx).StartTime = Now
                End If

                'totals up times between events
                RecordsPerSecond = JobObjRecordCount
                ' Whole seconds since the entry's start time, taken from the time the caller
                ' passes in.
                oDiff = CLng(JobObjCurTime.Subtract(m_LastRunZENTAVIOJobStatistics(nIndx).StartTime).TotalSeconds)
                ' 500 records after 4 seconds give 125 per second; with zero or negative elapsed
                ' time the rate equals the record count.
                If oDiff > 0 Then
                    RecordsPerSecond = CLng(JobObjRecordCount / oDiff)
                Else
                    RecordsPerSecond = JobObjRecordCount
                End If

                m_LastRunZENTAVIOJobStatistics(nIndx).SecondsDiff = oDiff
                m_LastRunZENTAVIOJobStatistics(nIndx).RecordsPerSecond = RecordsPerSecond

            Else
                'create a jobstatistic element for this process
                iJobStat = New JobStatistics
                ' A new entry starts now with the given status and record count.
                iJobStat.JobName = JobName
                iJobStat.ObjectName = JobObj
                iJobStat.RecordCount = JobObjRecordCount
                iJobStat.StartTime = Now
                iJobStat.ObjectStatus = JobObjStatus
                RecordsPerSecond = iJobStat.RecordCount
                oDiff = CLng(m_JobStartTime.Subtract(iJobStat.StartTime).TotalSeconds)
                If oDiff > 0 Then
                    RecordsPerSecond = CLng(iJobStat.RecordCount / oDiff)
                Else
                    RecordsPerSecond = iJobStat.RecordCount
                End If
                iJobStat.SecondsDiff = oDiff
                iJobStat.RecordsPerSecond = RecordsPerSecond
                ' Added at the end, so GetJobStatistic finds it on the next call for the same
                ' pair.
                m_LastRunZENTAVIOJobStatistics.Add(iJobStat)

            End If
        End If

        ' Returns True on every path.
        Return True

    End Function

#End Region

End Class

End Namespace
