Imports System.IO
Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports CRServerInit.CR

''' <summary>
''' The requests that 022's VISServer sends and the dispatch in CRServer_Dispatch names with no handler written: the web-service URL,
''' the scheduled OLAP and startup paths, a file's last write date, the job queue, running a program, the alert settings,
''' reading and writing a text file and removing a report cache folder. Each answers PROCESS&lt;name&gt; with a
''' CRSimpleMessage (the job queue with its DataTable), as VISServer reads it back.
''' </summary>
Partial Public Class CRServer
    Inherits SmartConnection

    ''' <summary>The severities CRServer_JobCompileAndReset passes as CRServer_SendError's error code.</summary>
    Private Enum ErrorSeverity As Short
        Normal = 0
    End Enum

    Private Sub Reply(ByVal Command As String, ByVal Message As CRSimpleMessage)
        Dim rpc As New CRProcessCommand(Command, CRProcessCommand.CRCommandState.Response)
        rpc.ObjectToProcess = Message
        Send(rpc)
    End Sub

    Private Shared Function Request(ByVal obj As Object) As CRSimpleMessage
        If TypeOf obj Is CRSimpleMessage Then Return CType(obj, CRSimpleMessage)
        Return New CRSimpleMessage("")
    End Function

    Private Sub ProcessSetBlueSkyWebService(ByVal obj As Object)
        Dim ini As CRServerInitFile = Nothing
        Try
            ini = New CRServerInitFile
            ini.ConfigSettings.BlueSkyEnterpriseWebServiceURL = Request(obj).Message
            If ini.WriteConfigFile() Then
                Reply("PROCESSSETBLUESKYWEBSERVICE", New CRSimpleMessage("OK"))
            Else
                Reply("PROCESSSETBLUESKYWEBSERVICE", New CRSimpleMessage("ERROR: unable to write " & ini.ConfigFilePath))
            End If
        Catch ex As Exception
            Reply("PROCESSSETBLUESKYWEBSERVICE", New CRSimpleMessage("ERROR: " & ex.Message))
        Finally
            If ini IsNot Nothing Then ini.Cleanup()
        End Try
    End Sub

    Private Sub ProcessGetBlueSkyWebService(ByVal obj As Object)
        Dim ini As CRServerInitFile = Nothing
        Try
            ini = New CRServerInitFile
            Reply("PROCESSGETBLUESKYWEBSERVICE", New CRSimpleMessage(ini.ConfigSettings.BlueSkyEnterpriseWebServiceURL))
        Catch ex As Exception
            Reply("PROCESSGETBLUESKYWEBSERVICE", New CRSimpleMessage("ERROR: " & ex.Message))
        Finally
            If ini IsNot Nothing Then ini.Cleanup()
        End Try
    End Sub

    Private Sub ProcessRequestScheduledOlapPath(ByVal obj As Object)
        Reply("PROCESSREQUESTSCHEDULEDOLAPPATH", New CRSimpleMessage(ScheduledOlapReportsPath))
    End Sub

    Private Sub ProcessRequestZENTAVIOStartupPath(ByVal obj As Object)
        Reply("PROCESSREQUESTBISSTARTUPPATH", New CRSimpleMessage(StartupPath))
    End Sub

    Private Sub ProcessGetFileLastWriteDate(ByVal obj As Object)
        Dim msg As CRSimpleMessage
        Try
            Dim written As Date = File.GetLastWriteTime(Request(obj).Message)
            msg = New CRSimpleMessage(written.ToString("yyyy-MM-dd HH:mm:ss"))
            msg.Obj = written
        Catch ex As Exception
            msg = New CRSimpleMessage("")
        End Try
        Reply("PROCESSGETFILELASTWRITEDATE", msg)
    End Sub

    Private Sub ProcessRequestJobQueue(ByVal obj As Object)
        Try
            Dim msg As CRSimpleMessage = Request(obj)
            Dim rpc As New CRProcessCommand("PROCESSREQUESTJOBQUEUE", CRProcessCommand.CRCommandState.Response)
            rpc.ObjectToProcess = New CRAdmin.QueueManagement.QueueDataFunctions().GetQueueDataTable(msg.UDF1, msg.Message)
            Send(rpc)
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRequestJobQueue", "Reading the job queue", "")
        End Try
    End Sub

    Private Sub RunProgramAndWait(ByVal obj As Object)
        Dim msg As CRSimpleMessage = Request(obj)
        Dim answer As CRSimpleMessage
        Try
            Dim p As New CRProcess(msg.Message, msg.UDF1)
            If IsNumeric(msg.UDF2) Then p.Timeout = CInt(msg.UDF2)
            Dim output As String = p.RunAndWait()
            answer = New CRSimpleMessage("OK")
            answer.UDF1 = output
        Catch ex As Exception
            answer = New CRSimpleMessage("[ERROR]: " & ex.Message)
            If ex.InnerException IsNot Nothing Then answer.UDF1 = ex.InnerException.Message
        End Try
        Reply("PROCESSRUNPROGRAMANDWAIT", answer)
    End Sub

    Private Sub RunProgramAndNoWait(ByVal obj As Object)
        Dim msg As CRSimpleMessage = Request(obj)
        Dim answer As CRSimpleMessage
        Try
            Call New CRProcess(msg.Message, msg.UDF1).RunNoWait()
            answer = New CRSimpleMessage("OK")
        Catch ex As Exception
            answer = New CRSimpleMessage("[ERROR]: " & ex.Message)
            If ex.InnerException IsNot Nothing Then answer.UDF1 = ex.InnerException.Message
        End Try
        Reply("PROCESSRUNPROGRAMANDNOWAIT", answer)
    End Sub

    Private Sub ProcessRequestAlertConfigData(ByVal obj As Object)
        Dim cei As QueryDesigner.AlertEmailConfigurationFiles = Nothing
        Dim answer As CRSimpleMessage
        Try
            cei = New QueryDesigner.AlertEmailConfigurationFiles()
            answer = New CRSimpleMessage("OK")
            answer.Obj = cei.ConfigSettings
            answer.UDF1 = cei.HeaderHTML
            answer.UDF2 = cei.BodyHTML
            answer.UDF3 = cei.FooterHTML
        Catch ex As Exception
            answer = New CRSimpleMessage("[ERROR]: " & ex.Message)
        Finally
            If cei IsNot Nothing Then cei.Cleanup()
        End Try
        Reply("PROCESSREQUESTALERTCONFIGDATA", answer)
    End Sub

    Private Sub ProcessReadTextFile(ByVal obj As Object)
        Try
            Reply("PROCESSREADTEXTFILE", New CRSimpleMessage(ReadTextFile(Request(obj).Message)))
        Catch ex As Exception
            Reply("PROCESSREADTEXTFILE", New CRSimpleMessage("[ERROR]: " & ex.Message))
        End Try
    End Sub

    Private Sub ProcessWriteTextFile(ByVal obj As Object)
        Try
            Dim msg As CRSimpleMessage = Request(obj)
            WriteTextFile(msg.Message, msg.UDF1)
            Reply("PROCESSWRITETEXTFILE", New CRSimpleMessage("OK"))
        Catch ex As Exception
            Reply("PROCESSWRITETEXTFILE", New CRSimpleMessage("[ERROR]: " & ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' As FILEIO_DELETECACHEDIRECTORY does for the job cache: the report cache folder goes once its job has stopped, and
    ''' only a folder under the report cache path.
    ''' </summary>
    Private Sub ProcessDeleteReportCacheDirectory(ByVal obj As Object)
        Dim msg As CRSimpleMessage = Request(obj)
        Dim folderName As String = msg.Message
        Dim answer As String
        Try
            If Not Directory.Exists(folderName) Then
                answer = "Folder does not exist"
            ElseIf InStr(folderName.ToUpper(), ReportCacheFilesPath.ToUpper()) = 0 Then
                answer = "Illegal operation: Attempting to delete a directory other than report cache directory (" & folderName & ")"
            Else
                If StopJobAndVerify(msg.UDF1, msg.UDF2) Then
                    For count As Integer = 1 To 10
                        Try
                            Directory.Delete(folderName, True)
                            Exit For
                        Catch ex As Exception
                            Threading.Thread.Sleep(1000)
                        End Try
                    Next
                End If
                answer = If(Directory.Exists(folderName), "Unable to delete report cache directory", "OK")
            End If
            Reply("PROCESSDELETEREPORTCACHEDIRECTORY", New CRSimpleMessage(answer))
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessDeleteReportCacheDirectory", "Attempting to remove report cache directory", folderName)
        End Try
    End Sub

    Private Shared Function ReadTextFile(ByVal PathAndFilename As String) As String
        Return File.ReadAllText(PathAndFilename)
    End Function

    Private Shared Sub WriteTextFile(ByVal PathAndFilename As String, ByVal TheText As String)
        File.WriteAllText(PathAndFilename, TheText)
    End Sub

    ''' <summary>
    ''' Appends a dated line to a log that starts over once it has grown past MaxBytes.
    ''' </summary>
    Private Shared Sub WriteSizedLog(ByVal LogFile As String, ByVal TheText As String, ByVal MaxBytes As Long)
        If File.Exists(LogFile) AndAlso New FileInfo(LogFile).Length > MaxBytes Then File.Delete(LogFile)
        File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & TheText & vbCrLf)
    End Sub

    ''' <summary>
    ''' Copies beside a job the libraries that a program copied there loads (ValroDex's spreadsheet and zip libraries),
    ''' and theirs in turn, from the server's folder where they stand.
    ''' </summary>
    Private Shared Sub CopyReferencedAssemblies(ByVal ServerPath As String, ByVal JobPath As String, ByVal Program As String)
        Dim todo As New Queue(Of String)
        Dim done As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        todo.Enqueue(Program)
        While todo.Count > 0
            Dim file As String = todo.Dequeue()
            If Not done.Add(file) OrElse Not IO.File.Exists(ServerPath & file) Then Continue While
            IO.File.Copy(ServerPath & file, JobPath & file, True)
            For Each ref As Reflection.AssemblyName In Reflection.Assembly.ReflectionOnlyLoadFrom(ServerPath & file).GetReferencedAssemblies()
                todo.Enqueue(ref.Name & ".dll")
            Next
        End While
    End Sub

End Class
