' Console program, run by a scheduler, that rebuilds per-user shared copies of one OLAP report's
' dataset. Main reads a report id, an optional single user id and an optional TRACE switch from
' the command line, loads the web service URL and scheduled-report path from the server config,
' and asks the web service for the report's alert users and its owner. It runs the owner's
' compiled workbook executable and records the owner's cache record count. Then, for each other
' user, it either compiles and queues a build in that user's SharedOlapReports folder or copies
' the owner's cache files there. TraceLog, GetTracePath, ReadFromTextFile, nvl and
' StripSpecialCharsFromJobName are helpers called from Main, and the module-level fields carry
' config values and trace settings between them.
Imports BuildSSOlapDatasets.LanreVex
Imports BeldeTia.LorsaBex
Imports CRServerInit.CR


Namespace Global.BuildSSOlapDatasets
Module Module1

    '**** STEPS TO CREATE SHARED DATASET CACHE SUBFOLDERS ****************************************************************
    '1. Determine if this dataset is a Class Dataset
    '2. If CLASS then
    '   A. allow your Dataset builder process to run for only the owner/teacher
    '   B. additionally, make a call to the ZENTAVIO web method ValtaTec_GetUsersIdsSharedWithOlapReport() - 
    '       this method will return all roles and users that have rights to access this report
    '   C. loop on this user list, and for each:
    '      1. set your valtatec users Id and get the class profile
    '      2. Skip if (no class profile found for this Olap Report)
    '      3. then make a call to your dataset generator exactly like it's code today
    '      4. Make sure accessRights are being applied when the secure world is used for the dataset.
    '      5. the new MANDATORY input parameter is 'ValtaTecObjectOwner'
    '   D. copy the newly created dataset sub folder back to the root owners scheduled folder passing the any user as parameters
    '3. If not CLASS then
    '   A. perform your normal processing for this dataset like your code is doing today
    '******************************************************************************************************************

    Dim ws As NorteVo.LanreVex.LanreVexWebServices
    Dim zentavio As BeldeTia.LorsaBex.VISServer
    ''' <summary>
    ''' Config reader. Main creates it only long enough to copy the URL and scheduled path into the
    ''' fields below, then cleans it up and sets it to Nothing.
    ''' </summary>
    Dim zentavioInitFile As CRServerInit.CR.CRServerInitFile
    ''' <summary>
    ''' Also passed to every DatasetDocumentManager and to CompileScheduledDataset, so the document
    ''' code talks to the same service as ws.
    ''' </summary>
    Dim WebServiceURL As String         'Dynamically populated from the ValtaTecManagement.ini file
    ''' <summary>
    ''' Parsed from the first argument. Main ends before any config or web call if that argument is
    ''' not numeric.
    ''' </summary>
    Dim ReportId As Integer             'Dynamically populated from the invoking process (the scheduler)
    ''' <summary>
    ''' Used as a plain prefix in string concatenation, e.g. C:\Olap\ + owner + \ + report name + \,
    ''' so the value must end in a backslash. A blank value makes Main fall back to the program
    ''' folder's ScheduledOlapReports\ subfolder.
    ''' </summary>
    Dim ScheduledOlapDirectory As String 'Dynamically populated from the ValtaTecManagement.ini file
    ''' <summary>
    ''' Always ScheduledOlapDirectory plus SharedOlapReports\. Each shared user gets
    ''' &lt;user&gt;\&lt;owner&gt;\&lt;report&gt;\ under it.
    ''' </summary>
    Dim SharedScheduledOlapDirectory As String 'Dynamically populated from the ValtaTecManagement.ini file
    ''' <summary>
    ''' Built from the report id argument, e.g. 42 gives BuildSSOlapDatasets42.log. It stays empty
    ''' when the argument count falls outside the handled cases, but Main then ends at the numeric
    ''' check before any trace call.
    ''' </summary>
    Dim TraceFileName As String = ""   'Dyanmically populated by a unique name based on the current profile Name
    ''' <summary>
    ''' Checked first in TraceLog, so when it is False every trace call returns without touching the
    ''' disk.
    ''' </summary>
    Dim TraceFlag As Boolean            'Dynamically populated from the invoking process (the scheduler)
    ''' <summary>
    ''' Folder TraceLog writes into. It is set once from GetTracePath and is not changed by the
    ''' blank-directory fallback later in Main.
    ''' </summary>
    Dim m_TracePath As String = ""      'Dynamically populated from the ScheduledOlapDirectoryConfigEntry
    Dim m_TempVar As String = ""
    ''' <summary>
    ''' Makes TraceLog delete an existing dated fallback log only the first time the fallback is
    ''' used in this process, so later calls append to it.
    ''' </summary>
    Dim m_FallbackLogCleared As Boolean = False
    ''' <summary>
    ''' Printed when the argument count or the report id is unusable, just before End stops the
    ''' process, ahead of any config or web call.
    ''' </summary>
    Const GeneralError As String = "You must send command line arguments to this program.  <exepath> <ReportId> [RunToRunFor] [TRACE]"

    ''' <summary>
    ''' Runs the whole build in one pass: parse arguments, read config, prepare the trace file, ping
    ''' the service, fetch alert users and owner info, run the owner's executable, then loop over
    ''' the users. NextParameterToRunFor is advanced at each step, and the outer Catch logs it
    ''' together with the iExtra row counter, which is how a failure point shows up in the trace.
    ''' </summary>
    Sub Main()
        Dim i As Integer
        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim args() As String
        Dim DEBUG As Boolean = True
        Dim alertUserName As String = ""
        ' Default separator for splitting multi-field web replies. It is replaced by the separator
        ' from the Ping reply when the ping succeeds, and it is always passed to
        ' CompileScheduledDataset.
        Dim AppSeparator As String = "~BSSEP~"
        Dim Ping As NorteVo.Parsers.Ping = Nothing
        Dim sResults As String = Nothing
        Dim ownerReportPath As String = ""
        Dim pi As NorteVo.IxviVio.RSIProcess
        Dim ReportName As String = ""
        Dim reportProgId As String = ""
        ' A section marker, not a parameter. Each step sets it to a label such as 9.2 or 24cpy, so
        ' log lines and the exception message show how far processing got.
        Dim NextParameterToRunFor As String = "0"
        Dim ProfileRunFlag As Boolean = False
        Dim ReturnedErrorMessage As String = ""
        Dim queueObject As CRAdmin.QueueManagement.QueueDataFunctions = Nothing
        Dim queueJobDetailObject As CRAdmin.QueueManagement.QueueData = Nothing
        Dim ReportSharedName As String = ""
        Dim ScheduledOwnerValtaTecAlerts As String = ""
        Dim dsRoles As DataSet = Nothing
        Dim dtRoles As DataTable = Nothing
        Dim RoleId As Integer
        Dim bHasError As Boolean
        Dim strShared_WS_ReturnCode As String = ""
        Dim TracePath As String = ""
        Dim dsQuery As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing

        Dim args2() As String

        'Define some variables
        Dim sOwnerUserId As String = "0"
        Dim iOwnerUserId As Integer = 0
        Dim NL As String = vbCrLf
        ' Count of user rows the loop has finished. It is reported as SecCounter when an exception
        ' ends the run, e.g. a failure while on the third row reports 2.
        Dim iExtra As Integer = 0
        Dim OnlyRunForUserIdValue As Integer = 0
        ' True only when a numeric user id argument was given; then the loop builds for that one
        ' user alone.
        Dim OnlyRunFor As Boolean = False
        ' Prefix for nested log lines, so steps inside the owner run and the user loop appear
        ' indented by a tab in the trace file.
        Dim TRACE As String = vbTab
        Dim SFILE As DataSet = Nothing
        Dim SFILE_DTLINE As DataTable = Nothing
        Dim FolderName As String = ""
        Dim DocMgr As QueryDesigner.Documents.DatasetDocumentManager = Nothing
        Dim RunFlag As Boolean = True
        Dim ScheduledOwnerDataSet As String = ""
        Dim SharedScheduledDataSet As String = ""
        Dim sErrorInfo As String = ""
        Dim SharedVersionJobName As String = ""
        Dim strAllWorlds As String = ""

        'User Shared Count
        Dim recordCnt_UserShared As Integer = 0
        Dim sRecordCnt_UserShared As Integer = 0

        Dim recordCnt_Shared As Integer = 0

        '**** Command Line Items ***************************
        'Report Id = intial parameter 1  REQUIRED!
        'ReportUserId = intial parameter 2
        'TraceFlag = initial parameter 3 OPTIONAL  "TRACE" - value "TRACE" or nothing

        Dim ArgRpt_Usr As String = ""
        Dim Arg_Prf As String = "0"
        Try
            '*********************************************************************************
            'Edits
            TraceFlag = False
            ' args is the one-element separator array later handed to String.Split; its only slot
            ' is filled from the Ping reply.
            ReDim args(0)

            NextParameterToRunFor = "1"

            '!!**************************************************!!
            args2 = Environment.GetCommandLineArgs()

            ' GetCommandLineArgs puts the program path at index 0, so the upper bound equals the
            ' number of user arguments; 0 means none were given.
            If args2 Is Nothing Then
                Console.WriteLine(GeneralError)
                End
            End If

            If args2.GetUpperBound(0) = 0 Then
                Console.WriteLine(GeneralError)
                End
            End If
            ' One argument is the report id only: build for all users, no trace. Example: 42 gives
            ' ReportId 42 and trace file BuildSSOlapDatasets42.log.
            If args2.GetUpperBound(0) = 1 Then

                ArgRpt_Usr = args2(1) 'Report Id
                TraceFileName = "BuildSSOlapDatasets" & ArgRpt_Usr.Trim & ".log"

            End If
            ' With two arguments, the second is either the word TRACE (any case) or a user id to
            ' build for alone. For example, 42 TRACE traces all users, while 42 17 builds only
            ' user 17 without tracing.
            If args2.GetUpperBound(0) = 2 Then

                ArgRpt_Usr = args2(1) 'Report Id
                TraceFileName = "BuildSSOlapDatasets" & ArgRpt_Usr.Trim & ".log"

                'test for false match
                If args2(2).ToUpper = "TRACE" Then
                    TraceFlag = True
                Else
                    Arg_Prf = args2(2)
                    OnlyRunFor = True
                End If
            End If
            ' Three arguments are report id, user id, then TRACE. The third argument turns on
            ' tracing only if it reads TRACE and is otherwise ignored. More than three arguments
            ' match none of these branches, which leaves ArgRpt_Usr empty, so the numeric check
            ' below ends the program.
            If args2.GetUpperBound(0) = 3 Then

                ArgRpt_Usr = args2(1) 'Report Id
                Arg_Prf = args2(2)
                OnlyRunFor = True

                TraceFileName = "BuildSSOlapDatasets" & ArgRpt_Usr.Trim & ".log"
                If args2(3).ToUpper = "TRACE" Then
                    TraceFlag = True
                End If
            End If
            If Not IsNumeric(ArgRpt_Usr) Then
                Console.WriteLine(GeneralError)
                End
            Else
                ReportId = CInt(ArgRpt_Usr)
            End If

            'Check for only running for this user parameter
            '************************************************
            If Not IsNumeric(Arg_Prf) Then
                ' A non-numeric user argument cancels the single-user filter, so 42 abc behaves
                ' like 42.
                OnlyRunForUserIdValue = 0          ' no valid Id passed, so SKIP and set to False
                OnlyRunFor = False                 ' does not matter - Running for all users

            Else
                ' With no user argument, Arg_Prf keeps its initial "0", so this stores 0 while
                ' OnlyRunFor stays False and the filter is never applied.
                OnlyRunForUserIdValue = CInt(Arg_Prf) ' Entry is a valid Numeric UserId
            End If
            '************************************************

            NextParameterToRunFor = "2"

            'Apply the correct certificate Crasher fix
            '*************************************************************************************************************
            System.Net.ServicePointManager.ServerCertificateValidationCallback = _
                   AddressOf NorteVo.Globals.ValidateCertificate
            '*************************************************************************************************************

            zentavioInitFile = New CRServerInit.CR.CRServerInitFile
            ' Config values are copied into module fields here because the reader is cleaned up a
            ' few lines below; later code reads only the fields.
            WebServiceURL = zentavioInitFile.ConfigSettings.BlueSkyEnterpriseWebServiceURL
            ScheduledOlapDirectory = zentavioInitFile.ConfigSettings.ScheduledOlapReportsPath
            ' Derived before the blank check below. If the configured path is blank, both paths
            ' are rebuilt there from the program folder.
            SharedScheduledOlapDirectory = ScheduledOlapDirectory & "SharedOlapReports\"

            'Set the TracePath
            TracePath = GetTracePath(ScheduledOlapDirectory)

            'Set the tracePath
            m_TracePath = TracePath

            ' Each run starts its per-report trace file afresh by deleting the previous one. A
            ' failed delete is ignored, and TraceLog then appends to the old file.
            If System.IO.File.Exists(TracePath & TraceFileName) Then
                Try
                    System.IO.File.Delete(TracePath & TraceFileName)
                Catch expd As Exception

                End Try
            End If

            ' First trace line. Like every TraceLog call, it reaches disk only when TraceFlag is
            ' True.
            TraceLog("SecId[" & NextParameterToRunFor & "]: Starting Process..." & Now.ToShortDateString & " " & Now.ToLongTimeString)
            TraceLog("SecId[" & NextParameterToRunFor & "]: Working Path: " & System.AppDomain.CurrentDomain.BaseDirectory)
            TraceLog("SecId[" & NextParameterToRunFor & "]: Trace Path: " & TracePath)
            TraceLog("SecId[" & NextParameterToRunFor & "]: Parameters:  [ReportId = " & ArgRpt_Usr & "][OnlyRunForUser Flag/Value = " & OnlyRunFor.ToString & "," & Arg_Prf & "][Trace = " & TraceFlag.ToString & "]")    'log file

            TraceLog("SecId[" & NextParameterToRunFor & "]: ZENTAVIO Config File: " & zentavioInitFile.ConfigFilePath)
            TraceLog("SecId[" & NextParameterToRunFor & "]: ZENTAVIO Config Web Service URL: " & WebServiceURL)
            TraceLog("SecId[" & NextParameterToRunFor & "]: ZENTAVIO Config Scheduled Olap Directory: " & ScheduledOlapDirectory)

            If Not zentavioInitFile Is Nothing Then
                zentavioInitFile.Cleanup()
                zentavioInitFile = Nothing
            End If

            ' A Nothing path is turned into "" first so the Trim test below cannot throw.
            If ScheduledOlapDirectory Is Nothing Then
                ScheduledOlapDirectory = ""
            End If
            ' A blank config path falls back to <program folder>\ScheduledOlapReports\ with
            ' SharedOlapReports\ inside it, creating both if missing and ignoring creation errors.
            ' Only the local TracePath changes here; TraceLog keeps using m_TracePath, which
            ' GetTracePath built from the blank value as a relative Trace\ folder.
            If ScheduledOlapDirectory.Trim = "" Then
                TracePath = System.AppDomain.CurrentDomain.BaseDirectory

                ScheduledOlapDirectory = TracePath & "ScheduledOlapReports\"
                SharedScheduledOlapDirectory = ScheduledOlapDirectory & "SharedOlapReports\"

                If Not System.IO.Directory.Exists(ScheduledOlapDirectory) Then
                    Try
                        System.IO.Directory.CreateDirectory(ScheduledOlapDirectory)
                    Catch exp As Exception

                    End Try
                End If
                If Not System.IO.Directory.Exists(SharedScheduledOlapDirectory) Then
                    Try
                        System.IO.Directory.CreateDirectory(SharedScheduledOlapDirectory)
                    Catch exp As Exception

                    End Try
                End If
            End If

            NextParameterToRunFor = "3"

            TraceLog("SecId[" & NextParameterToRunFor & "]: ScheduledOlapDirectory:  " & ScheduledOlapDirectory)

            ' Service proxy shared by every later call in Main and disposed in the Finally block.
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = WebServiceURL
            ws.Timeout = 180000

            ' Each web call passes NorteVo.Globals.GenCert with the name of the method being
            ' called. A failed ping is not fatal: processing continues with the default separator
            ' and an unset args(0).
            sResults = ws.Ping(NorteVo.Globals.GenCert("Ping"))
            Ping = New NorteVo.Parsers.Ping(sResults)

            ' On success, the reply's separator replaces the default and is placed in args(0) for
            ' the split of the owner reply below.
            If Ping.ReturnType = NorteVo.Parsers.ReturnTypes.Success Then
                AppSeparator = Ping.AppSeparator
                args(0) = AppSeparator
            End If


            NextParameterToRunFor = "4"

            'get all alert user ids for this report id
            '----------------------------------------------------------
            TraceLog("SecId[" & NextParameterToRunFor & "]: WebServiceURL: " & WebServiceURL & " [Ping OK]")

            ' Returns the users the report is shared with. Everything after this runs only when
            ' the first table is named ALERTUSERS; any other shape skips the owner run and the
            ' user loop with no trace line.
            ds = ws.GetAllUsersToRunAlertFor(ReportId, NorteVo.Globals.GenCert("GetAllUsersToRunAlertFor"))
            NextParameterToRunFor = "5"
            TraceLog("SecId[" & NextParameterToRunFor & "]: After ws.GetAllUsersToRunAlertFor")

            If Not ds Is Nothing Then
                If Not ds.Tables Is Nothing Then
                    If ds.Tables.Count >= 1 Then
                        dt = ds.Tables(0)
                        'valid value
                        If dt.TableName = "ALERTUSERS" Then
                            Try  'now break out the columns based on "." format for SQLServer2005 Public Schema
                                ' Strips a schema prefix from column names so later code can index
                                ' USER_ID and USER_NAME. InStr is 1-based, so Substring(InStr)
                                ' keeps the text after the first dot: dbo.USER_ID has its dot at 4
                                ' and Substring(4) gives USER_ID, while a.b.c becomes b.c.
                                For Each cc As DataColumn In dt.Columns
                                    If InStr(cc.ColumnName, ".") > 0 Then
                                        cc.ColumnName = cc.ColumnName.Substring(InStr(cc.ColumnName, "."))
                                    End If
                                Next
                            Catch expCC As Exception

                            End Try

                            TraceLog("SecId[" & NextParameterToRunFor & "]: Valid ALERTUSERS table, rows: " & dt.Rows.Count.ToString)

                            ' Zero rows are only logged. The owner run below still happens, and
                            ' the user loop then has nothing to iterate.
                            If dt.Rows.Count = 0 Then
                                TraceLog("SecId[" & NextParameterToRunFor & "]: !! ALERTUSERS - RETURNED ZERO ROWS FOR THIS REPORT (no shares)")
                            End If

                            'Call to get the Owner information
                            '****************************************************************************************
                            NextParameterToRunFor = "6"

                            ' The owner reply is one string split on args(0). Field 0 is the owner
                            ' name used in folder paths, and field 1 is the owner user id. With
                            ' fewer than two fields, both keep their defaults, "" and "0".
                            sResults = ws.GetOlapReportOwnerInfo(ReportId, NorteVo.Globals.GenCert("GetOlapReportOwnerInfo"))
                            '****** Error Hander will verify we are good and then set the return value here ********
                            args2 = sResults.Split(args, StringSplitOptions.None)
                            '****************************************************************************************
                            If Not args2 Is Nothing Then
                                'load the array values here
                                If args2.GetUpperBound(0) >= 1 Then
                                    ScheduledOwnerValtaTecAlerts = args2(0)
                                    sOwnerUserId = args2(1)
                                    ' A non-numeric id leaves iOwnerUserId at 0. The loop then
                                    ' treats no user as the owner, since it only processes ids
                                    ' above 0.
                                    If IsNumeric(sOwnerUserId) Then
                                        iOwnerUserId = CInt(sOwnerUserId)
                                    End If
                                    ' nvl replaces Nothing with "" in place, so the concatenations
                                    ' and trace lines below cannot fail on these fields.
                                    nvl(ScheduledOwnerValtaTecAlerts)
                                    nvl(sOwnerUserId)
                                End If
                            End If

                            TraceLog("SecId[" & NextParameterToRunFor & "]: Owner Info: [Owner:" & ScheduledOwnerValtaTecAlerts & "][OwnerId:" & sOwnerUserId & "]")

                            '*************************************************
                            'get the olap session by passing in the report Id
                            '*************************************************
                            NextParameterToRunFor = "7"

                            ' The owner name is passed along with the report id. A reply starting
                            ' with [ERROR] is replaced by the id itself, e.g. report 42 is then
                            ' named 42, so folder and job names stay usable.
                            ReportSharedName = ws.GetOlapReportNameById(ReportId, ScheduledOwnerValtaTecAlerts, NorteVo.Globals.GenCert("GetOlapReportNameById"))
                            nvl(ReportSharedName)
                            If ReportSharedName.StartsWith("[ERROR]") Then
                                ReportSharedName = ReportId.ToString
                            End If
                            ' ReportName is the stripped form used for folders and the .exe name.
                            ' ReportSharedName keeps the readable text for queue job names.
                            ReportName = StripSpecialCharsFromJobName(ReportSharedName)

                            TraceLog("SecId[" & NextParameterToRunFor & "]: Report Name: " & ReportSharedName)

                            'Build the Scheduled Owner Report path here
                            '*****************************************************
                            NextParameterToRunFor = "8"
                            ' Owner folder layout is <scheduled dir><owner>\<report>\; for
                            ' example, C:\Olap\ with owner1 and SalesQ1 gives
                            ' C:\Olap\owner1\SalesQ1\. That folder holds Workbook.xml, the
                            ' compiled SalesQ1.exe and CACHE.DB.
                            ownerReportPath = ScheduledOlapDirectory & ScheduledOwnerValtaTecAlerts & "\" & ReportName & "\"
                            TraceLog("SecId[" & NextParameterToRunFor & "]: Owners Scheduled Report Path: " & ownerReportPath)

                            '*****************************************************
                            'Get the Datasets XML from the owner's 'Document' file
                            '*****************************************************
                            NextParameterToRunFor = "9"
                            'Get the Dataset XML here
                            ScheduledOwnerDataSet = ReadFromTextFile(ownerReportPath & "Workbook.xml", Nothing)
                            ' ReadFromTextFile returns "" when Workbook.xml is missing. An empty
                            ' document still lets the owner run below proceed but skips the whole
                            ' user loop.
                            nvl(ScheduledOwnerDataSet)
                            If ScheduledOwnerDataSet.Trim = "" Then
                                TraceLog("SecId[" & NextParameterToRunFor & "]: Dataset XML is empty")
                            Else
                                TraceLog("SecId[" & NextParameterToRunFor & "]: Dataset XML is valid")
                            End If

                            'Run the Owners Workbook here and update the record count in the repository fields
                            '*****************************************************
                            TraceLog("SecId[" & NextParameterToRunFor & "]: Running Owners Workbook")

                            ' The owner's executable is looked for in the owner folder under the
                            ' stripped report name. When it is missing, the owner run and its
                            ' repository update are skipped, leaving only the trace line below.
                            reportProgId = ownerReportPath & ReportName & ".exe"

                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Owners EXE to Run: " & reportProgId)

                            If System.IO.File.Exists(reportProgId) = True Then
                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Owners EXE exists! Starting...." & Now.ToShortDateString & " " & Now.ToLongTimeString)
                                'Run the Owner's Workbook here
                                NextParameterToRunFor = "9.1"

                                ' Started from its full path with empty arguments, and Main waits
                                ' for it, so the cache record count read next reflects this run.
                                pi = New NorteVo.IxviVio.RSIProcess(reportProgId, "")
                                pi.Timeout = 0      'Setting the timeout to infinity 
                                pi.RunAndWait()
                                pi = Nothing
                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Owners EXE has completed......." & Now.ToShortDateString & " " & Now.ToLongTimeString)

                                'Open the Document here and then Read the Cache Database record count
                                NextParameterToRunFor = "9.2"

                                ' Opens the owner's document under the owner's id and name so its
                                ' cache can be read. This instance stays open and is released at
                                ' the top of the first loop iteration or in the Finally block.
                                DocMgr = New QueryDesigner.Documents.DatasetDocumentManager(WebServiceURL, iOwnerUserId, ScheduledOwnerValtaTecAlerts, True)

                                DocMgr.DeserializeFromText(ScheduledOwnerDataSet)

                                'Check for Cache Database Exists here
                                If System.IO.File.Exists(ownerReportPath & "CACHE.DB") = True Then
                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Cache Database Exists, checking record count")
                                    'See if it exists, get the record count
                                    NextParameterToRunFor = "9.3"
                                    ' Reads the row count of the owner's CACHE.DB. sErrorInfo is
                                    ' checked after the call and logged when non-blank, and the
                                    ' count is still stored.
                                    recordCnt_Shared = DocMgr.ReadCacheDatabaseRecordCount(ownerReportPath, False, sErrorInfo)
                                    nvl(sErrorInfo)
                                    If sErrorInfo.Trim <> "" Then
                                        TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ReadCacheDatabaseRecordCount Errors: " & sErrorInfo)
                                    End If
                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Record Count = " & recordCnt_Shared.ToString)

                                    'Update the repository fields - last_ran_on and record_count
                                    NextParameterToRunFor = "9.4"
                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Updating repository fields record_count, last_ran_on")

                                    ' Both repository fields are written under the owner's user
                                    ' id. LAST_RAN_ON is today's date as eight digits: year,
                                    ' month, day.
                                    ws.UpdateAlertUserDetailField(ReportId, iOwnerUserId, "RECORD_COUNT", recordCnt_Shared.ToString, NorteVo.Globals.GenCert("UpdateAlertUserDetailField"))
                                    ws.UpdateAlertUserDetailField(ReportId, iOwnerUserId, "LAST_RAN_ON", Format(Now.Date, "yyyyMMdd"), NorteVo.Globals.GenCert("UpdateAlertUserDetailField"))

                                    NextParameterToRunFor = "9.5"
                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Owners Run - DONE Updating repository fields")
                                End If

                            End If

                            NextParameterToRunFor = "10"

                            'Open the document file here and check the view that has the Share flag for the alert user
                            'Pass in the owner's user id to use and we want to check all Dataset tables


                            If ScheduledOwnerDataSet.Trim <> "" Then
                                'START Looping through user profiles ******************************************************
                                TraceLog("SecId[" & NextParameterToRunFor & "]: Starting For Each user loop")
                                NextParameterToRunFor = "11"

                                ' Each ALERTUSERS row is one user the report is shared with. Rows
                                ' with a null USER_ID, an id of 0 or less, the owner's id, or an
                                ' id other than the single-user argument are passed over, and
                                ' iExtra still counts them.
                                For Each dr In dt.Rows
                                    'Alert User Id
                                    NextParameterToRunFor = "12"
                                    'Reset Flags
                                    ProfileRunFlag = False
                                    SFILE_DTLINE = Nothing
                                    i = -1
                                    alertUserName = ""
                                    pi = Nothing
                                    ''Check for the Scheduled Owner Report Document
                                    NextParameterToRunFor = "13"
                                    ' Releases any document left open by the owner run or by the
                                    ' previous user's compile or copy path, so each iteration
                                    ' starts with none.
                                    If Not DocMgr Is Nothing Then
                                        DocMgr.Cleanup()
                                        DocMgr = Nothing
                                    End If
                                    NextParameterToRunFor = "14"
                                    If Not IsDBNull(dr("USER_ID")) Then
                                        NextParameterToRunFor = "15"
                                        i = CInt(dr("USER_ID"))

                                        TraceLog("SecId[" & NextParameterToRunFor & "]: Starting for Alert User Id: " & i.ToString)

                                        'only do for non root user
                                        '******************************
                                        If i > 0 Then
                                            '*******************************************************************************
                                            'Only run for parameter check
                                            'set to not run if parameter found in command line args passed down
                                            '*******************************************************************************
                                            RunFlag = True  'Set Default
                                            ' Only the single-user id is built when one was given,
                                            ' and the owner is never built, since the owner's
                                            ' folder was handled above. Example: with arguments 42
                                            ' 17 and owner id 5, only the row with USER_ID 17
                                            ' keeps RunFlag True.
                                            If OnlyRunFor And i <> OnlyRunForUserIdValue Then RunFlag = False
                                            If i = iOwnerUserId Then RunFlag = False
                                            '*******************************************************************************
                                            If RunFlag = True Then
                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Build Flag = TRUE for " & i.ToString)
                                                'Get all Worlds the user has profiles for
                                                'Get a list of worlds used by the Scheduled Owner Report
                                                Try
                                                    ' A short-lived owner document supplies, as CSV, the
                                                    ' list of worlds the dataset uses. Errors here are
                                                    ' swallowed, and Finally always cleans the document
                                                    ' up.
                                                    DocMgr = New QueryDesigner.Documents.DatasetDocumentManager(WebServiceURL, iOwnerUserId, ScheduledOwnerValtaTecAlerts, True)
                                                    DocMgr.DeserializeFromText(ScheduledOwnerDataSet)
                                                    strAllWorlds = DocMgr.GetListOfWorldsAsCSV()
                                                Catch ex As Exception

                                                Finally
                                                    If Not DocMgr Is Nothing Then
                                                        DocMgr.Cleanup()
                                                        DocMgr = Nothing
                                                    End If
                                                End Try
                                                NextParameterToRunFor = "15.1"
                                                nvl(strAllWorlds)
                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Worlds used in Dataset: " & strAllWorlds)

                                                NextParameterToRunFor = "15.2"

                                                'Set Counts 
                                                recordCnt_UserShared = 0
                                                sRecordCnt_UserShared = 0

                                                'Get User Prifle in Worlds for Scheduled Owner Report
                                                sRecordCnt_UserShared = ws.GetProfileCountForUserInWorlds(i, strAllWorlds, NorteVo.Globals.GenCert("GetProfileCountForUserInWorlds"))
                                                ' The user's profile count across those worlds picks
                                                ' the path below. Above zero, a per-user build is
                                                ' compiled; zero copies the owner's results.
                                                recordCnt_UserShared = recordCnt_UserShared + sRecordCnt_UserShared

                                                'Get List of Roles the Scheduled Owner Report is shared with
                                                '*************************************************************
                                                dsRoles = ws.GetRolesSharedWithOlapReport(ReportId, NorteVo.Globals.GenCert("GetRolesSharedWithOlapReport"))
                                                If Not dsRoles Is Nothing Then
                                                    If Not dsRoles.Tables Is Nothing Then
                                                        If dsRoles.Tables.Count = 1 Then
                                                            If dsRoles.Tables(0).TableName = "ROLES" Then
                                                                dtRoles = dsRoles.Tables(0)
                                                                For Each drRole As DataRow In dtRoles.Rows
                                                                    If Not IsDBNull(drRole("ROLE_ID")) Then
                                                                        RoleId = CInt(drRole("ROLE_ID"))
                                                                        If RoleId > 0 Then

                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If

                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Profiles Count: " & recordCnt_UserShared.ToString & "  [User=" & i.ToString & "][Worlds=" & strAllWorlds & "]")

                                                If recordCnt_UserShared > 0 Then ProfileRunFlag = True
                                                If ProfileRunFlag = False Then 'Dont Run for this user
                                                    'No profile exists for any worlds used in the workbook - skipping this user
                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: User: " & i.ToString & " has NO profiles for the Worlds used in this Workbook - SKIPPING")
                                                End If

                                                NextParameterToRunFor = "19"

                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: RunFlag = " & ProfileRunFlag.ToString)
                                                If ProfileRunFlag = True Then
                                                    NextParameterToRunFor = "20"
                                                    'ValtaTecAlerts

                                                    If Not IsDBNull(dr("USER_NAME")) Then
                                                        NextParameterToRunFor = "21"
                                                        ' A null USER_NAME skips the user entirely, since
                                                        ' the name is part of the shared folder path.
                                                        alertUserName = CStr(dr("USER_NAME"))
                                                        nvl(alertUserName)

                                                        TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Alert User Name: " & alertUserName)

                                                        'For every user (inc owner) copy all files other than the datasets
                                                        'and then compile there sharedDatasets version

                                                        NextParameterToRunFor = "22"
                                                        '*********************************************************************************************************
                                                        'to access the owner's files report files.  We can also access their Scheduled Dataset Path 
                                                        'so we can save it in the share report path
                                                        '*********************************************************************************************************
                                                        'temp variable UserSharedBasePath similiar to OwnersBasePath
                                                        If (Not alertUserName Is Nothing) AndAlso alertUserName.Trim <> "" Then
                                                            NextParameterToRunFor = "23"

                                                            SharedScheduledDataSet = SharedScheduledOlapDirectory & alertUserName & "\" & ScheduledOwnerValtaTecAlerts & "\" & ReportName & "\"
                                                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: UsersSharedScheduledReportPath: " & SharedScheduledDataSet)

                                                            If Not System.IO.Directory.Exists(SharedScheduledDataSet) Then
                                                                Try
                                                                    System.IO.Directory.CreateDirectory(SharedScheduledDataSet)
                                                                Catch exp As Exception

                                                                End Try
                                                            End If
                                                            NextParameterToRunFor = "24"
                                                            'Run the shared workbook for the user here - profile will be set?
                                                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Starting Compile..." & Now.ToShortDateString & " " & Now.ToLongTimeString)

                                                            ' A fresh owner document is opened for the compile.
                                                            ' It stays open after this iteration and is released
                                                            ' at the top of the next one or in Finally.
                                                            DocMgr = New QueryDesigner.Documents.DatasetDocumentManager(WebServiceURL, iOwnerUserId, ScheduledOwnerValtaTecAlerts, True)
                                                            DocMgr.DeserializeFromText(ScheduledOwnerDataSet)

                                                            ' The compile uses the owner's document with the
                                                            ' shared user's name and id, and writes to the user's
                                                            ' shared folder (SharedScheduledDataSet), where the
                                                            ' queued job runs. The error text comes back through
                                                            ' ReturnedErrorMessage.
                                                            bHasError = DocMgr.CompileScheduledDataset(ReportId, ReportName, ScheduledOwnerValtaTecAlerts, alertUserName, i, WebServiceURL, AppSeparator, False, ReturnedErrorMessage, False, VISServer.CompileToLocations.SHAREDSCHEDULED)
                                                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Compile done, returned: " & bHasError.ToString & "  " & Now.ToShortDateString & " " & Now.ToLongTimeString)

                                                            ' When the compile returns False,
                                                            ' ReturnedErrorMessage goes to the trace and, by the
                                                            ' test below, no job is queued; only a True result
                                                            ' reaches the queue step.
                                                            If Not bHasError Then
                                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Compiler Errors: " & Chr(13) & Chr(10) & ReturnedErrorMessage)
                                                            End If

                                                            'Insert the Job into the Job Queue here (run as a dataset)
                                                            '*****************************************************************
                                                            NextParameterToRunFor = "25"

                                                            If bHasError = True Then

                                                                ' Job name is the readable report name plus the
                                                                ' user, e.g. Sales Q1 - Shared version [user2], cut
                                                                ' to its first 256 characters.
                                                                SharedVersionJobName = ReportSharedName & " - Shared version [" & alertUserName & "]"
                                                                If SharedVersionJobName.Length > 256 Then
                                                                    SharedVersionJobName = SharedVersionJobName.Substring(0, 256)
                                                                End If

                                                                Try
                                                                    ' The queued job gets the bare executable name, e.g.
                                                                    ' SalesQ1.exe. The user's shared folder is passed
                                                                    ' separately as the last QueueData argument, along
                                                                    ' with job type DATASET and the owner name.
                                                                    reportProgId = ReportName & ".exe"

                                                                    queueObject = New CRAdmin.QueueManagement.QueueDataFunctions
                                                                    queueJobDetailObject = New CRAdmin.QueueManagement.QueueData(SharedVersionJobName, "DATASET", _
                                                                                                    ScheduledOwnerValtaTecAlerts, reportProgId, "", SharedScheduledDataSet)

                                                                    queueObject.AddQueueJob(queueJobDetailObject)
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Added Job to the Job Queue: " & reportProgId & " - " & Now.ToShortDateString & " " & Now.ToLongTimeString)
                                                                    '***********************************************************************************************************************
                                                                Catch exp As Exception
                                                                    ' If queueing throws, the build runs here instead,
                                                                    ' from the user's shared folder, but only if the
                                                                    ' compiled .exe exists there. This direct run blocks
                                                                    ' the loop until the executable finishes.
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ERROR: Adding to Job Queue: " & exp.Message)

                                                                    '******************************************************************************************
                                                                    'If zentavio running not true, then run the EXE the old way...
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Attempting to run: " & reportProgId)
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Running the Workbook manually: " & reportProgId)
                                                                    If System.IO.File.Exists(SharedScheduledDataSet & ReportName & ".exe") = True Then
                                                                        NextParameterToRunFor = "27"
                                                                        TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: EXE Exists = True, starting program....  " & Now.ToShortDateString & " " & Now.ToLongTimeString)
                                                                        reportProgId = SharedScheduledDataSet & ReportName & ".exe"

                                                                        pi = New NorteVo.IxviVio.RSIProcess(reportProgId, "")
                                                                        pi.Timeout = 0      'Setting the timeout to infinity 
                                                                        pi.RunAndWait()
                                                                        pi = Nothing
                                                                        TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: EXE has completed......." & Now.ToShortDateString & " " & Now.ToLongTimeString)
                                                                        NextParameterToRunFor = "28"
                                                                    End If
                                                                    '******************************************************************************************

                                                                Finally
                                                                    ' The queue helper is dropped whether or not the job
                                                                    ' was added; the direct run above happens only
                                                                    ' through the Catch.
                                                                    If Not queueObject Is Nothing Then
                                                                        queueObject = Nothing
                                                                    End If
                                                                End Try
                                                            End If 'bHasError  = True
                                                        End If
                                                    End If
                                                Else
                                                    'There are no profiles for this user in the Worlds used in the Scheduled Owners Report so show in log
                                                    'SKIP RUNNING COMPILE AND RUN THE WORKBOOK FOR THIS USER

                                                    NextParameterToRunFor = "20cpy"

                                                    'ValtaTecAlerts
                                                    If Not IsDBNull(dr("USER_NAME")) Then
                                                        NextParameterToRunFor = "21"
                                                        ' Copy path: the user has no profile in any of the
                                                        ' report's worlds, so the owner's results are handed
                                                        ' over unchanged and nothing is compiled. The cpy
                                                        ' suffix on section markers marks this path in the
                                                        ' trace.
                                                        alertUserName = CStr(dr("USER_NAME"))
                                                        nvl(alertUserName)

                                                        TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Alert User Name: " & alertUserName)

                                                        NextParameterToRunFor = "22cpy"
                                                        TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: COPYING OWNERS REPORT DATA: No profiles exists for the Worlds in this report for this user: " & alertUserName & "[" & i.ToString & "] - Defaulting to Owners version")
                                                        '*********************************************************************************************************
                                                        'to access the owner's files report files.  We can also access their Scheduled Dataset Path 
                                                        'so we can save it in the share report path
                                                        '*********************************************************************************************************
                                                        'temp variable UserSharedBasePath similiar to OwnersBasePath
                                                        If (Not alertUserName Is Nothing) AndAlso alertUserName.Trim <> "" Then
                                                            NextParameterToRunFor = "23cpy"
                                                            SharedScheduledDataSet = SharedScheduledOlapDirectory & alertUserName & "\" & ScheduledOwnerValtaTecAlerts & "\" & ReportName & "\"
                                                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: UsersSharedScheduledReportPath: " & SharedScheduledDataSet)

                                                            If Not System.IO.Directory.Exists(SharedScheduledDataSet) Then
                                                                Try
                                                                    System.IO.Directory.CreateDirectory(SharedScheduledDataSet)
                                                                Catch exp As Exception

                                                                End Try
                                                            End If

                                                            NextParameterToRunFor = "24cpy"
                                                            '*****************************************************************************
                                                            'Now copy over all files in this folder except the owners SOURCE DATA FILES
                                                            'copy from ownerReportPath to SharedScheduledDataSet (this user)
                                                            '*****************************************************************************
                                                            If System.IO.File.Exists(ownerReportPath & "CACHE.DB") Then
                                                                Try
                                                                    ' Five owner files are copied one by one, each
                                                                    ' overwriting an older copy: CACHE.DB, CACHE.BSZ,
                                                                    ' the job-stats .crf, LastLog.crf and Workbook.xml.
                                                                    ' A missing file is skipped and a failed copy is
                                                                    ' traced, and the remaining copies still proceed.
                                                                    System.IO.File.Copy(ownerReportPath & "CACHE.DB", SharedScheduledDataSet & "CACHE.DB", True)
                                                                Catch exp As Exception
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ERROR: " & exp.Message)
                                                                End Try
                                                            End If
                                                            If System.IO.File.Exists(ownerReportPath & "CACHE.BSZ") Then
                                                                Try
                                                                    System.IO.File.Copy(ownerReportPath & "CACHE.BSZ", SharedScheduledDataSet & "CACHE.BSZ", True)
                                                                Catch exp As Exception
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ERROR: " & exp.Message)
                                                                End Try
                                                            End If
                                                            If System.IO.File.Exists(ownerReportPath & "ZENTAVIODatasetJobStats.crf") Then
                                                                Try
                                                                    System.IO.File.Copy(ownerReportPath & "ZENTAVIODatasetJobStats.crf", SharedScheduledDataSet & "ZENTAVIODatasetJobStats.crf", True)
                                                                Catch exp As Exception
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ERROR: " & exp.Message)
                                                                End Try
                                                            End If
                                                            If System.IO.File.Exists(ownerReportPath & "LastLog.crf") Then
                                                                Try
                                                                    System.IO.File.Copy(ownerReportPath & "LastLog.crf", SharedScheduledDataSet & "LastLog.crf", True)
                                                                Catch exp As Exception
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ERROR: " & exp.Message)
                                                                End Try
                                                            End If
                                                            If System.IO.File.Exists(ownerReportPath & "Workbook.xml") Then
                                                                Try
                                                                    System.IO.File.Copy(ownerReportPath & "Workbook.xml", SharedScheduledDataSet & "Workbook.xml", True)
                                                                Catch exp As Exception
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ERROR: " & exp.Message)
                                                                End Try
                                                            End If

                                                            NextParameterToRunFor = "25cpy"
                                                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Starting Compile..." & Now.ToShortDateString & " " & Now.ToLongTimeString)

                                                            ' The owner's document is opened only to read the
                                                            ' copied cache. No executable is copied, so this
                                                            ' user's folder holds results but no build of its
                                                            ' own.
                                                            DocMgr = New QueryDesigner.Documents.DatasetDocumentManager(WebServiceURL, iOwnerUserId, ScheduledOwnerValtaTecAlerts, True)
                                                            DocMgr.DeserializeFromText(ScheduledOwnerDataSet)
                                                            '****************************************************
                                                            'DO NOT re-compile this User's Workbook - just copy the Cache Database
                                                            'and the ScheduledOwners Workbook over to their folder
                                                            '****************************************************
                                                            TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: EXE has completed......." & Now.ToShortDateString & " " & Now.ToLongTimeString)

                                                            'Read the Cache Database Record Count and update the repository flags here (Update the last_ran_on field)
                                                            '*********************************************************************************************************
                                                            'Open the Document here and then Read the Cache Database record count
                                                            '*********************************************************************************************************
                                                            NextParameterToRunFor = "26cpy"

                                                            'Check for Cache Database Exists here
                                                            If System.IO.File.Exists(SharedScheduledDataSet & "CACHE.DB") = True Then
                                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Cache Database Exists, checking record count")
                                                                'See if it exists, get the record count
                                                                NextParameterToRunFor = "27cpy"
                                                                ' Counts rows in the user's copy of CACHE.DB, which
                                                                ' matches the owner's count from this run when the
                                                                ' copy succeeded.
                                                                recordCnt_Shared = DocMgr.ReadCacheDatabaseRecordCount(SharedScheduledDataSet, False, sErrorInfo)
                                                                nvl(sErrorInfo)
                                                                If sErrorInfo.Trim <> "" Then
                                                                    TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: ReadCacheDatabaseRecordCount Errors: " & sErrorInfo)
                                                                End If
                                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Record Count = " & recordCnt_Shared.ToString)

                                                                'Update the repository fields - last_ran_on and record_count
                                                                NextParameterToRunFor = "28cpy"
                                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Updating repository fields record_count, last_ran_on")

                                                                ' Unlike the owner update, these writes use the
                                                                ' shared user's id i, so each user's repository row
                                                                ' gets its own RECORD_COUNT and LAST_RAN_ON. The
                                                                ' reply is stored but not checked.
                                                                strShared_WS_ReturnCode = ws.UpdateAlertUserDetailField(ReportId, i, "RECORD_COUNT", recordCnt_Shared.ToString, NorteVo.Globals.GenCert("UpdateAlertUserDetailField"))
                                                                strShared_WS_ReturnCode = ws.UpdateAlertUserDetailField(ReportId, i, "LAST_RAN_ON", Format(Now.Date, "yyyyMMdd"), NorteVo.Globals.GenCert("UpdateAlertUserDetailField"))

                                                                NextParameterToRunFor = "29cpy"
                                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: DONE Updating repository fields")
                                                            End If

                                                        End If
                                                    End If

                                                End If 'ProfileRunFlag = True
                                            Else 'RunFlag = True
                                                ' Reached for the owner's row and for rows excluded
                                                ' by the single-user argument.
                                                TraceLog(TRACE & "SecId[" & NextParameterToRunFor & "]: Build Flag = False, SKIPPING")
                                            End If
                                        End If 'validID passed from repository 'Columns 2
                                    End If
                                    NextParameterToRunFor = "32"

                                    ' Incremented for every row that completes an iteration,
                                    ' skipped ones included. An exception in a row leaves it at
                                    ' the number of rows before that one.
                                    iExtra = iExtra + 1
                                Next 'each user in dt.Rows

                                TraceLog("SecId[" & NextParameterToRunFor & "]: User Build Loop Completed...")

                            End If 'If Not ScheduledOwnerDataSet.Trim = "" Then

                        End If 'dt.table name = _USERS"
                    End If 'If ds.Tables.Count >= 1 Then
                End If 'If Not ds.Tables Is Nothing Then
            End If 'If Not ds Is Nothing Then

        Catch ex As Exception
            ' Any exception not caught inside ends the whole run. The message is traced with the
            ' last section marker and row count, and the remaining users are not processed.
            TraceLog("EXCEPTION ERROR: " & NL & ex.Message & NL & " [SecId:" & NextParameterToRunFor & "]" & "[SecCounter:" & iExtra.ToString & "]" & NL)
        Finally
            TraceLog("Cleaning up...")
            ' Runs after the outer Try in every case. DocMgr may still hold the document from the
            ' last compile or copy iteration.
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If

            If Not DocMgr Is Nothing Then
                DocMgr.Cleanup()
                DocMgr = Nothing
            End If
            If Not pi Is Nothing Then
                pi = Nothing
            End If

            TraceLog("SecId[" & NextParameterToRunFor & "]: Finished Process..." & Now.ToShortDateString & " " & Now.ToLongTimeString)
        End Try
        '*********************************************************************************************************************	

    End Sub

    ''' <summary>
    ''' Removes each listed punctuation and space character, underscore included, so the report name
    ''' can serve as a folder and executable name. Each pass removes one character from the previous
    ''' pass's result, e.g. Sales Q1 (East) becomes SalesQ1East.
    ''' </summary>
    Private Function StripSpecialCharsFromJobName(ByVal str As String) As String
        Dim SpecialChars() As String
        Dim strTemp As String
        Dim i As Integer

        SpecialChars = New String() {".", _
                                        ",", _
                                        "<", _
                                        ">", _
                                        ":", _
                                        "?", _
                                        """", _
                                        "/", _
                                        "{", _
                                        "[", _
                                        "}", _
                                        "]", _
                                        "`", _
                                        "~", _
                                        "!", _
                                        "@", _
                                        "#", _
                                        "$", _
                                        "%", _
                                        "^", _
                                        "&", _
                                        "*", _
                                        "(", _
                                        ")", _
                                        "-", _
                                        "+", _
                                        "=", _
                                        "|", _
                                        " ", _
                                        "\", _
                                        "_"}

        ' strTemp carries the running result, and the parameter str is reused as scratch space.
        strTemp = str
        For i = 0 To SpecialChars.Length - 1
            str = Replace(strTemp, SpecialChars(i), "")
            strTemp = str
        Next

        Return strTemp
    End Function
    ''' <summary>
    ''' Returns the whole text of a file, or "" if it does not exist. The encoding is chosen before
    ''' the existence check, so a bad encoding argument throws even for a missing file.
    ''' </summary>
    Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String) As String

        Dim sr As System.IO.StreamReader = Nothing, fs As System.IO.FileStream = Nothing
        Dim sOutput As String = ""
        ' Nothing or blank selects ISO-8859-1. Main passes Nothing for Workbook.xml, so that file
        ' is read in this encoding.
        If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
        If EncodingString.Trim = "" Then EncodingString = "ISO-8859-1"

        Dim Encode As System.Text.Encoding
        ' A numeric string is taken as a code page, e.g. "65001" reaches GetEncoding as the
        ' integer 65001; any other text is treated as an encoding name.
        If IsNumeric(EncodingString) = True Then
            Encode = System.Text.Encoding.GetEncoding(CInt(EncodingString))
        Else
            Encode = System.Text.Encoding.GetEncoding(EncodingString)
        End If

        sOutput = ""
        If Not System.IO.File.Exists(FilePath) Then Return ""

        Try
            ' Opened read-only with FileShare.Read, so other readers may open the file at the same
            ' time. The reader and the stream are closed in Finally on every path.
            fs = New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            sr = New System.IO.StreamReader(fs, Encode)
            sOutput = sr.ReadToEnd
        Catch ex As Exception
            Throw ex
        Finally
            If Not sr Is Nothing Then
                sr.Close()
                sr = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
        Return sOutput
    End Function

    ''' <summary>
    ''' Appends one entry to the trace file when TraceFlag is True. The file is opened and closed on
    ''' every call, so nothing stays open between calls. If the per-report file cannot be opened,
    ''' the entry goes to the dated fallback file instead. All errors are swallowed, so logging
    ''' never interrupts Main.
    ''' </summary>
    Private Sub TraceLog(ByVal sOutput As String)
        Const MAXFILESIZE As Integer = 1000
        Dim intFileSize As Integer
        Dim fs As System.IO.FileStream = Nothing
        Dim sWriter As System.IO.StreamWriter = Nothing
        Dim curDir As String
        Dim tmpFile As String
        Dim trace As String
        Dim idx As Integer
        Dim CRLF As String = vbCrLf

        If TraceFlag = False Then Exit Sub

        Try
            intFileSize = MAXFILESIZE

            curDir = m_TracePath
            idx = 0
            tmpFile = curDir & TraceFileName
            ' If the per-report file cannot be opened, logging switches to a dated fallback name,
            ' ValtaTecSSOlapDatasets_ddMMyyyy.log, in the same folder.
            If Not System.IO.File.Exists(tmpFile) Then
                Try
                    ' Creates the file when it is missing and appends when it is present. Both
                    ' opens share ReadWrite, so other handles to the file are not blocked.
                    fs = New System.IO.FileStream(tmpFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)  ' may require other options
                Catch ex As Exception
                    tmpFile = curDir & "ValtaTecSSOlapDatasets_" & Format(Now, "ddMMyyyy") & ".log"
                    fs = Nothing
                End Try
            Else
                Try
                    fs = New System.IO.FileStream(tmpFile, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                Catch ex As Exception
                    tmpFile = curDir & "ValtaTecSSOlapDatasets_" & Format(Now, "ddMMyyyy") & ".log"
                    fs = Nothing
                End Try
            End If

            If fs Is Nothing Then
                Try
                    ' On the first fallback in this process, an existing dated file is deleted.
                    ' m_FallbackLogCleared is then set even if the delete failed, so later
                    ' fallbacks append.
                    If Not m_FallbackLogCleared AndAlso System.IO.File.Exists(tmpFile) Then System.IO.File.Delete(tmpFile)
                Catch eex As Exception

                End Try
                m_FallbackLogCleared = True

                If Not System.IO.File.Exists(tmpFile) Then
                    Try
                        fs = New System.IO.FileStream(tmpFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)  ' may require other options
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        fs = New System.IO.FileStream(tmpFile, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                    Catch ex As Exception

                    End Try
                End If
            End If

            'Bail if we still cannot read the file
            If fs Is Nothing Then Exit Sub

            trace = ""
            sWriter = New System.IO.StreamWriter(fs)

            ' WriteLine plus the added CRLF leaves a blank line after each entry. Flushing both
            ' the writer and the stream pushes the text to disk before Finally closes them.
            sWriter.WriteLine(trace & sOutput & CRLF)
            sWriter.Flush()
            fs.Flush()

        Catch ex As Exception

        Finally
            If Not sWriter Is Nothing Then
                sWriter.Close()
                sWriter = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the Trace subfolder of the given directory, adding a backslash when missing: C:\Olap
    ''' and C:\Olap\ both give C:\Olap\Trace\, and a blank or Nothing input gives the relative
    ''' Trace\. The folder is created if absent; if creation fails, TraceLog's opens fail and
    ''' nothing is written.
    ''' </summary>
    Private Function GetTracePath(ByVal ScheduledOlapDirectory As String) As String
        Dim sTracePath As String

        sTracePath = ScheduledOlapDirectory
        If sTracePath Is Nothing Then sTracePath = ""
        If sTracePath.Trim <> "" Then
            If sTracePath(sTracePath.Length - 1) <> "\" Then sTracePath = sTracePath & "\"
        End If
        sTracePath = sTracePath & "Trace\"
        If Not System.IO.Directory.Exists(sTracePath) Then
            Try
                System.IO.Directory.CreateDirectory(sTracePath)
            Catch ex As Exception

            End Try
        End If

        Return sTracePath
    End Function

    ''' <summary>
    ''' Replaces Nothing with "" in place through ByRef, so callers can Trim or concatenate the
    ''' value. Any other value, "" included, is left as it is.
    ''' </summary>
    Private Sub nvl(ByRef value As String)
        If value Is Nothing Then value = ""
    End Sub

End Module
End Namespace
