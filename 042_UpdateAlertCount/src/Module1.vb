' Console job that, for one report and one alert user named on the command line, rebuilds a cached
' dataset definition and, when a cache database sits beside it, reads that database's record count
' and stores the count and today's date against the alert user through the web service. Main runs
' the steps in a fixed order: start the trace log, check the arguments, read the service URL from
' the config file, check the cache folder, ping the service, load Workbook.xml, look up the user
' name, rebuild the dataset, then update the repository. The module fields carry shared state
' between steps. TraceLog reads m_TracePath and TraceFileName on every call, so Main sets both
' before logging anything. Any exception after the argument checks is caught once, logged with the
' ProcessFLAG stage, and followed by disposal of the proxy and dataset manager.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Web.Services.Protocols

Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System

Imports UpdateAlertCount.LanreVex
Imports NorteVo

Module Module1

    'Business logic web services handle
    Dim ws As LanreVex.LanreVexWebServices

    ''' <summary>
    ''' Joined to m_TracePath by TraceLog on each call. Main changes it mid-run, so lines written
    ''' before the switch land in a different file.
    ''' </summary>
    Dim TraceFileName As String = ""

    ''' <summary>
    ''' Config reader used only while Main copies out the service URL and report path, then cleaned
    ''' up and released straight away.
    ''' </summary>
    Dim zentavioInitFile As CRServerInit.CR.CRServerInitFile
    Dim WebServiceURL As String 'web service url
    'System Input Variables
    Dim ReportId As Integer
    Dim ScheduledOlapDirectory As String '| location of all scheduled olap reports/files
    Dim SharedScheduledOlapDirectory As String 'Exchange Folder reference

    'Constants
    Private Const GeneralError As String = "You must send command line arguments to this program.  <exepath> <ReportId> <AlertUserId> <""CachePath"">"

    ''' <summary>
    ''' Trace folder with a trailing backslash, as built by GetTracePath; TraceLog prefixes every
    ''' log file name with it.
    ''' </summary>
    Private m_TracePath As String = ""

    ''' <summary>
    ''' TraceLog writes nothing while this is False; Main sets it True before the first log call.
    ''' </summary>
    Dim TraceFlag As Boolean

    ''' <summary>
    ''' Takes three arguments (ReportId, AlertUserId, CachePath). Each ProcessFLAG value marks how
    ''' far the run got, so the exception log line shows the stage that failed.
    ''' </summary>
    Sub Main()

        Dim AlertUserId As Integer
        Dim vFields As String = "~BSSEP~"
        Dim Args As String() 'command line argument array
        Dim ArgId As String = ""
        Dim ArgUserId As String = ""
        Dim CachePath As String = ""
        Dim ByPassCache As Boolean
        Dim DsXml As String = ""
        Dim DsMgr As QueryDesigner.Documents.DatasetDocumentManager = Nothing
        Dim ApplyToReport As Boolean
        Dim Errors As String = ""
        Dim RecordsReturnedToClient As Integer = 0
        Dim Criteria As String = ""
        Dim OutputString As String = ""
        Dim BrCr As String = vbCrLf
        Dim Legend As String = ""
        Dim Tab As String = vbTab
        Dim up_Path As String = ""
        Dim FlagReportBuilding As String = ""

        Dim ProcessFLAG As String = "0"     'Used for error tracing
        Dim SecurityError As Integer = 0        'Used to identify security error case


        '---------------------------------------------------------------
        '|Initialize the tracing so we can put error
        '|logs to the application directory.
        '---------------------------------------------------------------
        Try
            ' Must come before the first TraceLog call, otherwise those early lines are dropped.
            TraceFlag = True
            Dim ArgArray(0) As String
            ' Starts with a per-process file name because the report and user ids are not known
            ' yet; for process 1234 this gives "UpdateAlertCount_1234.log".
            TraceFileName = "UpdateAlertCount_" & Process.GetCurrentProcess.Id.ToString & ".log"
            'get trace path by appending Trace to end of base dir path
            m_TracePath = GetTracePath()
            OutputString = m_TracePath
            If System.IO.File.Exists(m_TracePath & TraceFileName) Then
                Try
                    System.IO.File.Delete(m_TracePath & TraceFileName)
                Catch ex As Exception
                    'do nothing
                End Try
            End If
            'Start Trace Log
            TraceLog("Starting execution: " & Now.ToShortDateString & " " & Now.ToLongTimeString)
            ProcessFLAG = "1"

            '---------------------------------------------------------------
            '|Get the command line arguments. The 1st argument is always
            '|the name of the assembly file. The succeeding arguments
            '|are the real arguments.
            '---------------------------------------------------------------
            Args = System.Environment.GetCommandLineArgs
            ' GetCommandLineArgs puts the program path at index 0, so an upper bound of 3 means
            ' exactly three real arguments. More than three also skips every branch, leaving ArgId
            ' empty, and the IsNumeric check below then ends the run.
            If Args Is Nothing Then
                TraceLog("Args Is Nothing: " & GeneralError)
                Console.WriteLine(GeneralError)
                End
            ElseIf Args.GetUpperBound(0) = 0 Then
                TraceLog("Args Is Empty: " & GeneralError)
                Console.WriteLine(GeneralError)
                End
            ElseIf Args.GetUpperBound(0) = 1 Then
                TraceLog("Args upper bound is 1: " & GeneralError)
                Console.WriteLine(GeneralError)
                End
            ElseIf Args.GetUpperBound(0) = 2 Then
                TraceLog("Args upper bound is 2: " & GeneralError)
                Console.WriteLine(GeneralError)
                End
            ElseIf Args.GetUpperBound(0) = 3 Then
                ArgId = Args(1)
                ArgUserId = Args(2)
                CachePath = Args(3)
                If Not CachePath Is Nothing Then
                    ' Strips every double quote, so a quoted path such as "C:\cache" arrives as
                    ' C:\cache.
                    CachePath = CachePath.Replace(ControlChars.Quote.ToString(), "")
                End If
                TraceLog("Args 1 is: " & ArgId)
                TraceLog("Args 2 is: " & ArgUserId)
                TraceLog("Args 3 is: " & CachePath)
            End If

            ' IsNumeric also accepts values like "12.5", which CType then rounds to an Integer. A
            ' value too large for Integer throws, and the outer Catch logs it.
            If Not IsNumeric(ArgId) Then
                Console.WriteLine(GeneralError)
                End
            Else
                ReportId = CType(ArgId, Integer)
            End If

            If Not IsNumeric(ArgUserId) Then
                Console.WriteLine(GeneralError)
                End
            Else
                AlertUserId = CType(ArgUserId, Integer)
            End If

            '---------------------------------------------------------------
            '|Change trace path for alert id and alert user id
            '---------------------------------------------------------------

            'Delete old trace
            Try
                ' Removes the per-process log started above, so only the per-alert log survives
                ' this run.
                If System.IO.File.Exists(m_TracePath & TraceFileName) Then
                    System.IO.File.Delete(m_TracePath & TraceFileName)
                End If
            Catch ex As Exception
                'do nothing
            End Try

            ' No separator follows the prefix: ReportId 42 and user 7 give
            ' "UpdateAlertCount42_7.log". Deleting any existing copy below means each run replaces
            ' the previous run's log for the same alert.
            TraceFileName = "UpdateAlertCount" & ArgId & "_" & ArgUserId & ".log"
            'get trace path by appending Trace to end of base dir path
            m_TracePath = GetTracePath()
            OutputString = m_TracePath
            If System.IO.File.Exists(m_TracePath & TraceFileName) Then
                Try
                    System.IO.File.Delete(m_TracePath & TraceFileName)
                Catch ex As Exception
                    'do nothing
                End Try
            End If
            'Start Trace Log
            TraceLog("Starting execution: " & Now.ToShortDateString & " " & Now.ToLongTimeString)
            TraceLog("Args 1 is: " & ArgId)
            TraceLog("Args 2 is: " & ArgUserId)
            TraceLog("Args 3 is: " & CachePath)

            ProcessFLAG = "2"
            '---------------------------------------------------------------
            '|Overrides the default policy and uses the custom validation
            '|callback function.
            '|NOTE: Delete this line to use the windows default.
            '---------------------------------------------------------------
            System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf NorteVo.Globals.ValidateCertificate)

            '---------------------------------------------------------------
            '|Get the web service url from the global config
            '---------------------------------------------------------------
            zentavioInitFile = New CRServerInit.CR.CRServerInitFile
            ' The same URL is handed to the proxy and to the dataset manager later on.
            WebServiceURL = zentavioInitFile.ConfigSettings.BlueSkyEnterpriseWebServiceURL
            ScheduledOlapDirectory = zentavioInitFile.ConfigSettings.ScheduledOlapReportsPath
            TraceLog("SecId[" & ProcessFLAG & "]: Starting Process..." & Now.ToShortDateString & " " & Now.ToLongTimeString)
            TraceLog("SecId[" & ProcessFLAG & "]: Working Path: " & System.AppDomain.CurrentDomain.BaseDirectory)
            TraceLog("SecId[" & ProcessFLAG & "]: Trace Path: " & m_TracePath)
            TraceLog("SecId[" & ProcessFLAG & "]: Parameters:  [ReportId = " & ArgId & "][AlertUserId = " & ArgUserId & "][CachePath = " & CachePath & "]")
            TraceLog("SecId[" & ProcessFLAG & "]: ZENTAVIO Config File: " & zentavioInitFile.ConfigFilePath)
            TraceLog("SecId[" & ProcessFLAG & "]: ZENTAVIO Config Web Service URL: " & WebServiceURL)
            TraceLog("SecId[" & ProcessFLAG & "]: ZENTAVIO Config Scheduled Olap Directory: " & ScheduledOlapDirectory)
            ' Settings were copied into fields above, so the config object is no longer needed.
            If Not zentavioInitFile Is Nothing Then
                zentavioInitFile.Cleanup()
                zentavioInitFile = Nothing    'close it, we're done with it
            End If


            '---------------------------------------------------------------
            '|Validate dataset path exists
            '---------------------------------------------------------------
            If CachePath Is Nothing Then
                CachePath = ""
            End If
            ' Adds a trailing backslash so file names can be appended directly: "C:\cache" becomes
            ' "C:\cache\". An empty path stays empty, Directory.Exists then returns False, and the
            ' run stops.
            If CachePath.Trim <> "" Then
                If CachePath(CachePath.Length - 1) <> "\" Then CachePath &= "\"
            End If
            If Not System.IO.Directory.Exists(CachePath) Then
                TraceLog("SecId[" & ProcessFLAG & "]: ERROR: Cache Path does not exist: " & CachePath)
                Console.WriteLine("Cache Path does not exist: " & CachePath)
                End
            End If

            '-----------------------------------------------
            '|Initialize routing logic web service
            '-----------------------------------------------
            ws = New LanreVex.LanreVexWebServices
            ws.Url = WebServiceURL
            ' SOAP client timeout in milliseconds, so each call may wait up to three minutes.
            ws.Timeout = 180000

            '-----------------------------------------------
            '|Check if webservice is active
            '-----------------------------------------------

            Dim xml As String = ws.Ping(NorteVo.Globals.GenCert("Ping"))
            ' The Ping reply is parsed here; only its ReturnType and AppSeparator are read.
            Dim p As New Parsers.Ping(xml)

            ' The separator from the server is used only when ReturnType is OK; otherwise vFields
            ' keeps "~BSSEP~". Processing goes on whatever ReturnType is.
            If p.ReturnType = Parsers.ReturnTypes.OK Then
                vFields = p.AppSeparator
                ArgArray(0) = vFields
            End If

            ProcessFLAG = "4"

            TraceLog("SecId[" & ProcessFLAG & "]: WebServiceURL: " & WebServiceURL & " [Ping OK]")

            'Get Dataset Xml
            DsXml = ReadFromTextFile(CachePath & "Workbook.xml")

            'Check cache validity
            nvl(DsXml)
            ' An empty result, such as a missing Workbook.xml, is only logged; it is still passed
            ' to DeserializeFromText below.
            If DsXml.Trim = "" Then
                TraceLog("SecId[" & ProcessFLAG & "]: Dataset XML is empty")
            Else
                TraceLog("SecId[" & ProcessFLAG & "]: Dataset XML is valid")
            End If

            Dim UserName As String = "Unknown"

            Try
                ' A Nothing reply, a reply starting with "[ERROR]", and an exception all leave
                ' UserName as "Unknown", so the dataset manager always receives a non-empty name.
                UserName = ws.GetUserName(AlertUserId, NorteVo.Globals.GenCert("GetUserName"))
                If UserName Is Nothing Then UserName = "[ERROR]"
                If UserName.StartsWith("[ERROR]") Then
                    UserName = "Unknown"
                End If
                TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: UserName = " & UserName)
            Catch ex As Exception
                TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: ERROR getting UserName, defaulting to Unknown")
            End Try

            '-----------------------------------------------
            '|Re-create Dataset
            '-----------------------------------------------
            DsMgr = New QueryDesigner.Documents.DatasetDocumentManager(WebServiceURL, AlertUserId, UserName, True)
            ' Must run before the record count is read, because ReadCacheDatabaseRecordCount is
            ' called on this rebuilt manager.
            DsMgr.DeserializeFromText(DsXml)

            '-----------------------------------------------
            '|Check if file exists (cache.db)
            '-----------------------------------------------
            If System.IO.File.Exists(CachePath & "CACHE.DB") Then
                'Get record count
                TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: Cache Database Exists, checking record count")
                ProcessFLAG = "9.3"
                ' Errors is returned by reference and may come back Nothing, so nvl normalises it
                ' before Trim.
                RecordsReturnedToClient = DsMgr.ReadCacheDatabaseRecordCount(CachePath, False, Errors)
                nvl(Errors)
                If Errors.Trim <> "" Then
                    TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: ReadCacheDatabaseRecordCount Errors: " & Errors)
                End If
                TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: Record Count = " & RecordsReturnedToClient.ToString)

                '-----------------------------
                '|Updates RecordCount in the alert user in the repository
                '-----------------------------
                ProcessFLAG = "9.4"
                TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: Updating repository fields record_count, last_ran_on")

                ' Both repository fields are written only when CACHE.DB exists. If it is missing,
                ' the repository keeps its earlier values.
                ws.UpdateAlertUserDetailField(ReportId, AlertUserId, "RECORD_COUNT", RecordsReturnedToClient.ToString, NorteVo.Globals.GenCert("UpdateAlertUserDetailField"))
                ' Dates are stored as a four-digit year, two-digit month and two-digit day with no
                ' separators.
                ws.UpdateAlertUserDetailField(ReportId, AlertUserId, "LAST_RAN_ON", Microsoft.VisualBasic.Format(Now.Date, "yyyyMMdd"), NorteVo.Globals.GenCert("UpdateAlertUserDetailField"))

                ProcessFLAG = "9.5"
                TraceLog(vbTab & "SecId[" & ProcessFLAG & "]: DONE Updating repository fields")
            End If

        Catch ex As Exception
            ' The message is logged, not rethrown, so the process still exits normally after the
            ' Finally block.
            TraceLog("EXCEPTION ERROR: " & BrCr & ex.Message & BrCr & " [SecId:" & ProcessFLAG & "][SecCounter:" & SecurityError.ToString & "]" & BrCr)
        Finally

            TraceLog("Cleaning up...")

            '------------------------------------------
            '|Dispose web services object to free memory
            '------------------------------------------

            If Not ws Is Nothing Then
                ' Runs on success and after a caught exception alike, so the proxy and dataset
                ' manager are released either way.
                ws.Dispose()
                ws = Nothing
            End If

            If Not DsMgr Is Nothing Then
                DsMgr.Cleanup()
                DsMgr = Nothing
            End If
            TraceLog("SecId[" & ProcessFLAG & "]: Finished Process..." & Now.ToShortDateString & " " & Now.ToLongTimeString)


        End Try

    End Sub

    ''' <summary>
    ''' Removes each listed character in turn, so "Job-1 (A).x" becomes "Job1Ax". Underscores,
    ''' spaces and backslashes are removed too.
    ''' </summary>
    Private Function StripSpecialCharsFromJobName(ByVal str As String) As String

        Dim i As Integer
        Dim ArrSep() As String = {".", ",", "<", ">", ":", "?", ControlChars.Quote.ToString(), "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "-", "+", "=", "|", " ", "\", "_"}
        Dim value As String

        value = str
        For i = 0 To ArrSep.Length - 1
            str = Replace(value, ArrSep(i), "")
            value = str
        Next

        Return value

    End Function

    ''' <summary>
    ''' Encoding defaults to ISO-8859-1. A numeric string is treated as a code page, for example
    ''' "65001" for UTF-8. The encoding is resolved before the file check, so an unknown name throws
    ''' even when the file is missing.
    ''' </summary>
    Public Function ReadFromTextFile(ByVal FilePath As String, Optional ByVal EncodingString As String = Nothing) As String

        Dim FileStream As FileStream = Nothing
        Dim StreamReader As StreamReader = Nothing
        Dim myEncoding As System.Text.Encoding
        ReadFromTextFile = ""

        If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
        If EncodingString.Trim = "" Then EncodingString = "ISO-8859-1"

        'Get the encoding object
        If IsNumeric(EncodingString) Then
            myEncoding = System.Text.Encoding.GetEncoding(CType(EncodingString, Integer))
        Else
            myEncoding = System.Text.Encoding.GetEncoding(EncodingString)
        End If

        ReadFromTextFile = "" 'initialize string
        ' A missing file gives an empty string rather than an error; Main relies on this when
        ' Workbook.xml is absent.
        If Not System.IO.File.Exists(FilePath) Then
            Return "" 'make sure file exists
        End If

        Try
            FileStream = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            StreamReader = New StreamReader(FileStream, myEncoding)
            ReadFromTextFile = StreamReader.ReadToEnd()

        Catch ex As Exception
            ' Read errors go back to the caller. The Finally block still closes the reader and
            ' stream first.
            Throw ex 'throw the exception to the calling event prodecure
        Finally
            If Not StreamReader Is Nothing Then
                StreamReader.Close()
                StreamReader = Nothing
            End If
            If Not FileStream Is Nothing Then
                FileStream.Close()
                FileStream = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Opens, writes and closes the log file on every call, so nothing stays locked between calls.
    ''' FileShare.ReadWrite lets other processes open the same file meanwhile.
    ''' </summary>
    Private Sub TraceLog(ByVal sOutput As String)

        Dim chunk, curpos As Integer
        Dim nextCar As String
        Dim m_Stream As FileStream = Nothing
        Dim m_Writer As StreamWriter = Nothing
        Dim FileName As String
        Dim LineFeed As String = vbCrLf
        ' Static, so the value survives between calls for the whole run; the daily fallback file
        ' is cleared at most once per process.
        Static DayLogCleared As Boolean

        '---------------------------------------------------------------
        '|Exit if trace flag is of
        '---------------------------------------------------------------
        If TraceFlag = False Then Exit Sub

        Try

            chunk = 1000
            curpos = 0

            FileName = m_TracePath & TraceFileName
            ' Creates the file if it is new, otherwise appends. If either open fails, the name
            ' switches to a per-day fallback such as "UpdateAlertCount_05032024.log" and the
            ' stream stays Nothing, which sends control to the retry below.
            If Not File.Exists(FileName) Then
                Try
                    m_Stream = New FileStream(FileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Catch ex As Exception
                    FileName = m_TracePath & "UpdateAlertCount_" & Format(Now, "ddMMyyyy") & ".log"
                    m_Stream = Nothing
                End Try
            Else
                Try
                    m_Stream = New FileStream(FileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                Catch ex As Exception
                    FileName = m_TracePath & "UpdateAlertCount_" & Format(Now, "ddMMyyyy") & ".log"
                    m_Stream = Nothing
                End Try
            End If

            If m_Stream Is Nothing Then
                'delete file if it exists, once per run
                Try
                    ' The first fallback in a run deletes the day's file, so it only holds this
                    ' run's lines. Later fallbacks append to it.
                    If Not DayLogCleared Then
                        DayLogCleared = True
                        If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
                    End If
                Catch ex As Exception
                    'do nothing
                End Try
                'create file if it does not exist
                If Not File.Exists(FileName) Then
                    Try
                        m_Stream = New FileStream(FileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    Catch ex As Exception
                        'do nothing
                    End Try
                Else
                    Try
                        m_Stream = New FileStream(FileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                    Catch ex As Exception
                        'do nothing
                    End Try
                End If
            End If

            ' If both attempts failed, the message is dropped silently instead of raising an error
            ' in the caller.
            If m_Stream Is Nothing Then Exit Sub

            nextCar = ""
            m_Writer = New StreamWriter(m_Stream)
            ' WriteLine adds its own line break after the appended vbCrLf, so each entry is
            ' followed by a blank line.
            m_Writer.WriteLine(nextCar & sOutput & LineFeed)
            m_Writer.Flush()
            m_Stream.Flush()

        Catch ex As Exception
            'do nothing
        Finally
            If Not m_Writer Is Nothing Then
                m_Writer.Close()
                m_Writer = Nothing
            End If
            If Not m_Stream Is Nothing Then
                m_Stream.Close()
                m_Stream = Nothing
            End If
        End Try

    End Sub 'TraceLog

    ''' <summary>
    ''' Builds BaseDirectory plus "Trace\", adding a backslash if needed: "C:\App" gives
    ''' "C:\App\Trace\". A failed CreateDirectory is ignored, and TraceLog's opens then fail
    ''' quietly.
    ''' </summary>
    Private Function GetTracePath() As String

        GetTracePath = System.AppDomain.CurrentDomain.BaseDirectory

        If GetTracePath Is Nothing Then GetTracePath = ""
        If GetTracePath.Trim <> "" Then
            If GetTracePath.Chars(GetTracePath.Length - 1) <> "\" Then GetTracePath &= "\"
        End If
        GetTracePath &= "Trace\"
        If Not System.IO.Directory.Exists(GetTracePath) Then
            Try
                System.IO.Directory.CreateDirectory(GetTracePath)
            Catch ex As Exception
                'do nothing
            End Try
        End If

    End Function

    ''' <summary>
    ''' Replaces Nothing with an empty string in the caller's variable, so the Trim calls that
    ''' follow it in Main cannot throw on a Nothing value.
    ''' </summary>
    Private Sub nvl(ByRef value As String)
        If value Is Nothing Then value = ""
    End Sub

End Module
