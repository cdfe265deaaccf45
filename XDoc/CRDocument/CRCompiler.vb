Imports System.IO
Imports System.Text
Imports CREvaluator.CREvaluationCode
Imports DrataRa.CRStructure

Namespace CRDocument

    ''' <summary>
    ''' Generates the VB source of a job from its design: a console program that marks the job Running in the
    ''' application domain's job status file, runs the steps in order (a sequence job follows its connectors; an ETL
    ''' job runs its start steps, the steps set to run before, its joins, the steps set to run after and its finish
    ''' steps), writes a log event as each step starts and ends, and stops on the first failing step (status Aborted,
    ''' exit code 1, the On-Abort mails sent) or when its control file asks it to (status Stopped). The code-store
    ''' functions and the job-wide code of the design are compiled in with it.
    ''' </summary>
    Public Class CRCompiler

        Public Enum InstanceLocations
            Client
            Server
        End Enum
        Public Enum CodeTypes
            JobFramework
            ''' <summary>A cache job (View Data): the rows of CacheObject's table into CacheFile.</summary>
            Cache
        End Enum

        Public Property Document() As XDocument
        Public Property AppDomain() As CRAdmin.CRAdmin.CRApplicationDomain
        ''' <summary>The server's code-store items (CRCodeStoreItems); when not set they are read from the file GenerateCode is given.</summary>
        Public Property CodeStore() As Object
        Public Property InstanceLocation() As InstanceLocations = InstanceLocations.Server
        ''' <summary>The server's SAP licence; no SAP step is built here, so it only travels with the compiler.</summary>
        Public Property SAPLicense() As String = ""
        Public Property LastCodeRun() As String = ""
        Public Property ErrorString() As String = ""
        ''' <summary>A cache job's table, and the file on the server that it writes the table's rows to.</summary>
        Public Property CacheObject() As DatabaseCRObjectIcon
        Public Property CacheFile() As String = ""

        Private m_Code As StringBuilder

#Region "Step lists"
        ''' <summary>The design's comments, top to bottom.</summary>
        Public Function BuildCommentsArray() As CRCollectionCRObjectIcon
            Return Collect(Function(o) TypeOf o Is CommentCRObjectIcon)
        End Function

        ''' <summary>The design's joins in the order they run.</summary>
        Public Function BuildXFORMArray() As CRCollectionCRObjectIcon
            Return Collect(Function(o) TypeOf o Is JoinCRObjectIcon)
        End Function

        ''' <summary>Code and mail steps run when the job starts ("JobStarts") or has finished ("JobFinished").</summary>
        Public Function BuildBatchArray(ByVal RunWhen As String) As CRCollectionCRObjectIcon
            Dim after As Boolean = RunWhen = "JobFinished"
            Return Collect(Function(o) (TypeOf o Is BatchCRObjectIcon OrElse (TypeOf o Is MailCRObjectIcon AndAlso
                                        CType(o, MailCRObjectIcon).SendWhen <> MailCRObjectIcon.MailSendWhenTypes.OnAbort)) AndAlso o.RunsAfter = after)
        End Function

        ''' <summary>The working steps set to run before ("BeforeJob") or after ("AfterJob") the joins.</summary>
        Public Function BuildExecsArray(ByVal ExecuteWhen As String) As CRCollectionCRObjectIcon
            Dim after As Boolean = ExecuteWhen = "AfterJob"
            Return Collect(Function(o) IsWorkingStep(o) AndAlso o.RunsAfter = after)
        End Function

        Private Shared Function IsWorkingStep(ByVal o As CRObjectIcon) As Boolean
            Return TypeOf o Is RunSQLCRObjectIcon OrElse TypeOf o Is ExecCRObjectIcon OrElse TypeOf o Is FTPCRObjectIcon OrElse
                   TypeOf o Is BATCHJobCRObjectIcon OrElse TypeOf o Is DataBeaconCRObjectIcon OrElse TypeOf o Is WRLCRObjectIcon OrElse
                   TypeOf o Is LoadUtilityCRObjectIcon OrElse TypeOf o Is StoredProcedureCRObjectIcon
        End Function

        Private Function Collect(ByVal Take As Func(Of CRObjectIcon, Boolean)) As CRCollectionCRObjectIcon
            Dim c As New CRCollectionCRObjectIcon
            If Document Is Nothing Then Return c
            Dim list As New List(Of CRObjectIcon)
            For Each o As CRObjectIcon In Document.CRObjectArray
                If Take(o) Then list.Add(o)
            Next
            For Each o As CRObjectIcon In list.OrderBy(Function(x) OrderOf(x)).ThenBy(Function(x) x.Top).ThenBy(Function(x) x.Left)
                c.Add(o)
            Next
            Return c
        End Function

        Private Shared Function OrderOf(ByVal o As CRObjectIcon) As Integer
            Dim p = o.GetType.GetProperty("ExecutionOrder")
            Return If(p Is Nothing, 0, CInt(p.GetValue(o, Nothing)))
        End Function

        ''' <summary>A sequence job's steps in connector order: a step runs once every step leading into it has run;
        ''' steps free at the same time go by execution order, then top to bottom, left to right.</summary>
        Private Function SequenceOrder() As List(Of CRObjectIcon)
            Dim steps As List(Of CRObjectIcon) = Collect(Function(o) IsWorkingStep(o) OrElse TypeOf o Is BatchCRObjectIcon OrElse
                (TypeOf o Is MailCRObjectIcon AndAlso CType(o, MailCRObjectIcon).SendWhen <> MailCRObjectIcon.MailSendWhenTypes.OnAbort)).Cast(Of CRObjectIcon).ToList
            Dim ordered As New List(Of CRObjectIcon)
            While steps.Count > 0
                Dim ready As CRObjectIcon = steps.FirstOrDefault(Function(s) Not Document.ConnectionArray.Cast(Of Connections).Any(
                    Function(c) c.ToCRObject = s.Tag AndAlso steps.Any(Function(x) x.Tag = c.FromCRObject)))
                If ready Is Nothing Then Throw New InvalidOperationException("The connectors of " & Document.DesignName & " go round in a circle.")
                ordered.Add(ready)
                steps.Remove(ready)
            End While
            Return ordered
        End Function
#End Region

#Region "Code generation"
        ''' <summary>Writes the job's source to VBFileName (and LastCodeRun). CodeStoreFile is read for the code-store
        ''' functions when CodeStore is not set; StatusFilePath is the application domain's job status file the job
        ''' reports to. False, with ErrorString, when the design cannot be made into a job.</summary>
        Public Function GenerateCode(ByVal VBFileName As String, ByVal CodeStoreFile As String, ByVal CodeType As CodeTypes,
                                     ByVal StatusFilePath As String, ByVal StartupPath As String) As Boolean
            ErrorString = ""
            Try
                If Document Is Nothing Then Throw New InvalidOperationException("No design to compile.")
                m_Code = New StringBuilder
                WriteProgram(CodeStoreFile, StatusFilePath, CodeType)
                LastCodeRun = m_Code.ToString
                Dim io As New xDocumentIO
                io.DumpTextToFile(VBFileName, LastCodeRun)
                Return True
            Catch ex As Exception
                ErrorString = ex.Message
                Return False
            End Try
        End Function

        Private Sub L(ByVal line As String)
            m_Code.AppendLine(line)
        End Sub

        ''' <summary>A VB expression for the text s.</summary>
        Private Shared Function Q(ByVal s As String) As String
            If s Is Nothing Then s = ""
            Dim lines As String() = s.Replace(vbCrLf, vbLf).Split(ChrW(10))
            Return String.Join(" & vbCrLf & ", lines.Select(Function(x) """" & x.Replace("""", """""") & """"))
        End Function

        Private Shared Function Ident(ByVal o As CRObjectIcon) As String
            Return "Step_" & New String((o.Tag).Select(Function(c) If(Char.IsLetterOrDigit(c), c, "_"c)).ToArray)
        End Function

        Private Sub WriteProgram(ByVal CodeStoreFile As String, ByVal StatusFilePath As String, ByVal CodeType As CodeTypes)
            Dim d As XDocument = Document
            L("' Job " & d.DesignName & ": generated from its design by the job compiler.")
            L("Option Strict Off")
            L("Option Explicit On")
            L("Imports System.Data.Common")
            If d.ImportsUsingCode IsNot Nothing AndAlso d.ImportsUsingCode.Trim <> "" Then L(d.ImportsUsingCode)
            L("")
            L("Public Module JobMain")
            L("    Public Function Main() As Integer")
            L("        Return New CRJob().Run()")
            L("    End Function")
            L("End Module")
            L("")
            L("Public Class CRJob")
            L("    Private Const JobName As String = " & Q(d.DesignName))
            L("    Private Const StatusFile As String = " & Q(StatusFilePath))
            L("    Private Const JobType As CRAdmin.CRAdmin.CRJobStatus.JobTypes = CRAdmin.CRAdmin.CRJobStatus.JobTypes." &
              If(d.JobType = XDocument.JobTypes.SequenceJob, "Batch", "Job"))
            L("    Private ReadOnly BaseDir As String = AppDomain.CurrentDomain.BaseDirectory")
            L("    Private CurrentStep As String = """"")
            L("    Private CurrentStepType As String = """"")
            L("    Private StepRows As Long")
            L("")
            If CodeType = CodeTypes.Cache Then
                WriteCacheRun()
                L(RuntimeHelpers)
                L("End Class")
                Exit Sub
            End If
            L("#Region ""Global code""")
            L(d.GlobalVarCode)
            L("#End Region")
            L("")
            L("    Public Sub New()")
            L(d.GlobalNewCode)
            L("    End Sub")
            L("")
            WriteRun()
            L("    Private Sub PreJobCode()")
            L(d.InternalPreJobCode)
            L("    End Sub")
            L("")
            L("    Private Sub PostJobCode()")
            L(d.InternalPostJobCode)
            L("    End Sub")
            L("")
            For Each o As CRObjectIcon In d.CRObjectArray
                WriteStep(o)
            Next
            L(RuntimeHelpers)
            L("#Region ""Code store""")
            For Each f As String In CodeStoreFunctions(CodeStoreFile)
                L(f)
            Next
            L("#End Region")
            L("End Class")
        End Sub

        Private Sub WriteRun()
            L("    Public Function Run() As Integer")
            L("        SetControlFlag(1)")
            L("        SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom)")
            L("        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Job "" & JobName & "" started"")")
            L("        Try")
            L("            PreJobCode()")
            If Document.JobType = XDocument.JobTypes.SequenceJob Then
                For Each o As CRObjectIcon In SequenceOrder()
                    CallStep(o)
                Next
            Else
                For Each list As CRCollectionCRObjectIcon In {BuildBatchArray("JobStarts"), BuildExecsArray("BeforeJob"), BuildXFORMArray(),
                                                             BuildExecsArray("AfterJob"), BuildBatchArray("JobFinished")}
                    For Each o As CRObjectIcon In list
                        CallStep(o)
                    Next
                Next
            End If
            L("            PostJobCode()")
            L("        Catch ex As StopRequestedException")
            L("            WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Warning, ""Job "" & JobName & "" stopped on request at "" & CurrentStep)")
            L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Stopped, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
            L("            Return 2")
            L("        Catch ex As Exception")
            L("            WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Error, ""Step "" & CurrentStep & "" failed: "" & ex.Message)")
            L("            StepStatistics(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Aborted)")
            L("            Try")
            For Each o As CRObjectIcon In Document.CRObjectArray
                Dim m As MailCRObjectIcon = TryCast(o, MailCRObjectIcon)
                If m IsNot Nothing AndAlso m.SendWhen = MailCRObjectIcon.MailSendWhenTypes.OnAbort Then L("                " & Ident(o) & "()")
            Next
            L("            Catch abortEx As Exception")
            L("                WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Error, ""On-abort mail failed: "" & abortEx.Message)")
            L("            End Try")
            L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Aborted, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
            L("            Return 1")
            L("        End Try")
            L("        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Job "" & JobName & "" finished"")")
            L("        SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Finished, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
            L("        Return 0")
            L("    End Function")
            L("")
        End Sub

        ''' <summary>
        ''' A cache job's run: the rows of CacheObject's table (its SELECT, else the whole table) written to CacheFile
        ''' one line each, every column of the step's layout padded or cut to its size, the lines parted by CR LF in code
        ''' page 1252 (as the server's cache reader and the viewer read them). The rows written so far are counted in
        ''' the statistics line "Temporary Cache File" (what the server pages by) every 100 rows; the job ends Ready, the
        ''' state in which the server hands the whole file out (Finished and Aborted are answered with no rows). The
        ''' columns of no declared length (TextHelperFunctions.Unsized) are padded to the widest of their values, found by
        ''' a first read, so that every line is as long as the first (the server pages by its length).
        ''' </summary>
        Private Sub WriteCacheRun()
            Dim t As DatabaseCRObjectIcon = CacheObject
            Dim cols As New List(Of String) From {""""""}, widest As New List(Of String)
            For Each f As FileStructure In t.ColumnLayout
                Dim v As String = "row(" & Q(If(f.ActualColumnName <> "", f.ActualColumnName, f.AliasColumnName)) & ")"
                If TextHelperFunctions.Unsized(f) Then widest.Add("wide = Math.Max(wide, Convert.ToString(" & v & ").Length)")
                cols.Add("Fixed(" & v & ", " & If(TextHelperFunctions.Unsized(f), "wide", CStr(f.ColumnSize)) & ")")
            Next
            L("    Public Function Run() As Integer")
            L("        SetControlFlag(1)")
            L("        SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom)")
            L("        CurrentStep = ""Temporary Cache File"" : CurrentStepType = " & Q(t.DragType))
            L("        Try")
            L("            Using w As New IO.StreamWriter(" & Q(CacheFile) & ", False, Text.Encoding.GetEncoding(1252)), cn As DbConnection = OpenConnection(" &
              Q(t.DatabaseType) & ", " & Q(t.ConnectString) & "), cmd As DbCommand = cn.CreateCommand()")
            L("                cmd.CommandText = " & Q(If(t.SQLSelect.Trim <> "", t.SQLSelect, "SELECT * FROM " & t.TableName)))
            If widest.Count > 0 Then
                L("                Dim wide As Integer = 0")
                L("                Using rd As DbDataReader = cmd.ExecuteReader()")
                L("                    While rd.Read()")
                L("                        Dim row As Object = RowOf(rd)")
                L("                        " & String.Join(" : ", widest))
                L("                    End While")
                L("                End Using")
            End If
            L("                Using rd As DbDataReader = cmd.ExecuteReader()")
            L("                    While rd.Read()")
            L("                        Dim row As Object = RowOf(rd)")
            L("                        w.Write(If(StepRows = 0, """", vbCrLf) & " & String.Join(" & ", cols) & ")")
            L("                        StepRows += 1")
            L("                        If StepRows Mod 100 = 0 Then w.Flush() : StepStatistics(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Running)")
            L("                        If StepRows Mod 100 = 0 AndAlso StopRequested() Then Throw New StopRequestedException()")
            L("                    End While")
            L("                End Using")
            L("            End Using")
            L("            StepStatistics(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Finished)")
            L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
            L("            Return 0")
            L("        Catch ex As StopRequestedException")
            L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Stopped, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
            L("            Return 2")
            L("        Catch ex As Exception")
            L("            WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Error, ""Reading "" & " & Q(t.Name) & " & "" failed: "" & ex.Message)")
            L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Aborted, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
            L("            Return 1")
            L("        End Try")
            L("    End Function")
            L("")
            L("    Private Shared Function Fixed(ByVal value As Object, ByVal size As Integer) As String")
            L("        Dim s As String = If(value Is Nothing, """", Convert.ToString(value)).Replace(vbCr, "" "").Replace(vbLf, "" "")")
            L("        Return If(s.Length > size, s.Substring(0, size), s.PadRight(size))")
            L("    End Function")
            L("")
        End Sub

        Private Sub CallStep(ByVal o As CRObjectIcon)
            L("            CurrentStep = " & Q(o.Name) & " : CurrentStepType = " & Q(o.DragType) & " : StepRows = 0")
            L("            BeginStep()")
            L("            " & Ident(o) & "()")
            L("            StepStatistics(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Finished)")
            L("            WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Step "" & CurrentStep & "" done"")")
        End Sub

        Private Sub WriteStep(ByVal o As CRObjectIcon)
            Dim name As String = Ident(o)
            If TypeOf o Is BATCHJobCRObjectIcon Then
                Dim b As BATCHJobCRObjectIcon = CType(o, BATCHJobCRObjectIcon)
                L("    Private Function " & name & "_Condition() As Boolean")
                L(If(b.NonVisibleCode.Trim = "", "        Return True", b.NonVisibleCode))
                L("    End Function")
            End If
            Select Case True
                Case TypeOf o Is CommentCRObjectIcon, TypeOf o Is DatabaseCRObjectIcon, o.GetType Is GetType(CRObjectIcon)
                    Exit Sub
            End Select
            L("    Private Sub " & name & "()")
            Select Case True
                Case TypeOf o Is RunSQLCRObjectIcon
                    Dim s As RunSQLCRObjectIcon = CType(o, RunSQLCRObjectIcon)
                    L("        RunStatements(" & Q(s.DatabaseType) & ", " & Q(s.ConnectString) & ", " & Q(s.SQL) & ")")
                Case TypeOf o Is ExecCRObjectIcon
                    Dim x As ExecCRObjectIcon = CType(o, ExecCRObjectIcon)
                    L("        RunProgram(" & Q(x.Command) & ", " & Q(x.CommandLineArguments) & ", " &
                      If(x.WaitType = ExecCRObjectIcon.WaitTypes.WaitForExit, "True", "False") & ", " & x.Timeout & ", Nothing)")
                Case TypeOf o Is MailCRObjectIcon
                    Dim m As MailCRObjectIcon = CType(o, MailCRObjectIcon)
                    L("        SendMail(" & Q(m.SMTPServer) & ", " & m.SMTPPort & ", " & Q(m.MailFrom) & ", " & Q(m.MailTo) & ", " &
                      Q(m.Subject) & ", " & Q(m.Body) & ", " & Q(m.Attachments) & ")")
                Case TypeOf o Is FTPCRObjectIcon
                    Dim f As FTPCRObjectIcon = CType(o, FTPCRObjectIcon)
                    L("        RunShellLines(" & Q(f.PreFTPOpSysCommands) & ")")
                    L("        FtpTransfer(" & If(f.Direction = FTPCRObjectIcon.Directions.Upload, "True", "False") & ", " & Q(f.Server) & ", " &
                      Q(f.ServerPath) & ", " & Q(f.UserName) & ", " & Q(f.Password) & ", " & Q(f.LocalPath) & ", " & Q(f.Files) & ", " &
                      If(f.TransferType = FTPCRObjectIcon.TransferTypes.Binary, "True", "False") & ")")
                    L("        RunShellLines(" & Q(f.PostFTPOpSysCommands) & ")")
                Case TypeOf o Is BatchCRObjectIcon
                    L(CType(o, BatchCRObjectIcon).NonVisibleCode)
                Case TypeOf o Is BATCHJobCRObjectIcon
                    Dim b As BATCHJobCRObjectIcon = CType(o, BATCHJobCRObjectIcon)
                    L("        If " & name & "_Condition() Then RunJob(" & Q(JobsFolder(b.ApplicationDomain)) & ", " & Q(b.JobName) & ")")
                Case TypeOf o Is DataBeaconCRObjectIcon
                    L("        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Beacon "" & " & Q(o.Name) & " & "" reached"")")
                Case TypeOf o Is WRLCRObjectIcon
                    L("        Throw New NotSupportedException(""RetailLink downloads need the RetailLink site, which this job cannot reach"")")
                Case TypeOf o Is LoadUtilityCRObjectIcon
                    Dim u As LoadUtilityCRObjectIcon = CType(o, LoadUtilityCRObjectIcon)
                    L("        RunProgram(" & Q(u.UtilityCommand) & ", " & Q(u.Arguments) & ", True, 0, " & Q(u.ScriptText) & ")")
                Case TypeOf o Is StoredProcedureCRObjectIcon
                    Dim p As StoredProcedureCRObjectIcon = CType(o, StoredProcedureCRObjectIcon)
                    L("        CallProcedure(" & Q(p.DatabaseType) & ", " & Q(p.ConnectString) & ", " & Q(p.ProcedureName) & ", " & Q(p.Parameters) & ")")
                Case TypeOf o Is JoinCRObjectIcon
                    WriteJoin(CType(o, JoinCRObjectIcon))
            End Select
            L("    End Sub")
            L("")
        End Sub

        ''' <summary>The Jobs folder of an application domain as the server lays it out (the compiling domain's root).</summary>
        Private Function JobsFolder(ByVal Domain As String) As String
            If AppDomain Is Nothing Then Return ""
            Dim root As String = AppDomain.m_FilePath
            If Not root.EndsWith("\") Then root &= "\"
            Return root & If(Domain Is Nothing OrElse Domain.Trim = "", AppDomain.m_ApplicationDomainName, Domain) & "\Jobs\"
        End Function

        ''' <summary>A join: each row of its input (exposed to the mapping code under the input's alias) becomes a row
        ''' of each output, each output column the value of its code (or of the input column of the same name).</summary>
        Private Sub WriteJoin(ByVal j As JoinCRObjectIcon)
            Dim input As DatabaseCRObjectIcon = Nothing
            Dim outputs As New List(Of DatabaseCRObjectIcon)
            For Each c As Connections In Document.ConnectionArray
                If c.ToCRObject = j.Tag AndAlso c.IOType = cLine.cIOTypes.eInput Then input = TryCast(Document.CRObjectArray.ItemData(c.FromCRObject), DatabaseCRObjectIcon)
                If c.FromCRObject = j.Tag AndAlso c.IOType = cLine.cIOTypes.eOutput Then
                    Dim t As DatabaseCRObjectIcon = TryCast(Document.CRObjectArray.ItemData(c.ToCRObject), DatabaseCRObjectIcon)
                    If t IsNot Nothing Then outputs.Add(t)
                End If
            Next
            If input Is Nothing Then Throw New InvalidOperationException("Join " & j.Name & " has no input table.")
            L(j.InternalPreJoinCode)
            Dim sel As String = If(input.SQLSelect.Trim <> "", input.SQLSelect, "SELECT * FROM " & input.TableName)
            L("        Dim writers As New List(Of TableWriter)")
            For Each t As DatabaseCRObjectIcon In outputs
                Dim cols As New List(Of String)
                For Each f As FileStructure In t.ColumnLayout
                    cols.Add(If(f.ActualColumnName <> "", f.ActualColumnName, f.AliasColumnName))
                Next
                L("        writers.Add(New TableWriter(" & Q(t.DatabaseType) & ", " & Q(t.ConnectString) & ", " & Q(t.TableName) & ", " &
                  Q(String.Join(",", cols)) & ", " & t.RowsPerTransaction & ", " & If(t.Action = DatabaseCRObjectIcon.ActionTypes.DeleteInsert, "True", "False") &
                  ", " & Q(t.CreateTable) & ", " & Q(t.PreDML) & ", " & Q(t.PostDML) & "))")
            Next
            L("        Dim rows As Long = 0")
            L("        Using cn As DbConnection = OpenConnection(" & Q(input.DatabaseType) & ", " & Q(input.ConnectString) & ")")
            L("            Using cmd As DbCommand = cn.CreateCommand()")
            L("                cmd.CommandText = " & Q(sel))
            L("                Using rd As DbDataReader = cmd.ExecuteReader()")
            L("                    While rd.Read()")
            L("                        Dim " & input.Alias & " As Object = RowOf(rd)")
            For i As Integer = 0 To outputs.Count - 1
                Dim values As New List(Of String)
                For Each f As FileStructure In outputs(i).ColumnLayout
                    If f.Code Is Nothing OrElse f.Code.Trim = "" Then
                        values.Add(input.Alias & "(" & Q(If(f.AliasColumnName <> "", f.AliasColumnName, f.ActualColumnName)) & ")")
                    ElseIf f.AsExpression Then
                        values.Add("(" & f.Code & ")")
                    Else
                        values.Add("(Function() As Object" & vbCrLf & f.Code & vbCrLf & "End Function)()")
                    End If
                Next
                L("                        writers(" & i & ").Write(New Object() {" & String.Join(", ", values) & "})")
            Next
            L("                        rows += 1")
            L("                        If rows Mod 100 = 0 AndAlso StopRequested() Then Throw New StopRequestedException()")
            L("                    End While")
            L("                End Using")
            L("            End Using")
            L("        End Using")
            L("        For Each w As TableWriter In writers : w.Finish() : Next")
            L("        StepRows = rows")
            L("        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, " & Q(j.Name) & " & "": "" & rows & "" rows"")")
            L(j.InternalPostJoinCode)
        End Sub

        ''' <summary>Each code-store function as a Shared function of the job.</summary>
        Private Function CodeStoreFunctions(ByVal CodeStoreFile As String) As List(Of String)
            Dim items As CRCodeStoreItems = TryCast(CodeStore, CRCodeStoreItems)
            If items Is Nothing AndAlso CodeStoreFile IsNot Nothing AndAlso File.Exists(CodeStoreFile) Then
                Dim f As New CRCodeStoreFunctions(CodeStoreFile, 30)
                If f.LoadCodeStoreItems() Then items = f.CodeStoreItems
                f.Cleanup()
            End If
            Dim list As New List(Of String)
            If items IsNot Nothing Then
                For Each i As CREvaluatorInterface In items
                    list.Add(i.BuildFunction())
                Next
            End If
            Return list
        End Function
#End Region

        ''' <summary>The helpers every job carries: status, log, statistics and control file, databases, programs, mail, FTP.</summary>
        Private Const RuntimeHelpers As String = "
    Private Class StopRequestedException
        Inherits Exception
    End Class

    Private Function JobFile(ByVal suffix As String) As String
        Return BaseDir & JobName & suffix
    End Function

    Private Sub SetStatus(ByVal status As CRAdmin.CRAdmin.CRJobStatus.StatusTypes, ByVal which As CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag)
        ' The job's folder under the domain's Jobs folder, as the server's reset writes it.
        Dim exe As String = Reflection.Assembly.GetExecutingAssembly().Location.Replace(""/"", ""\"")
        Dim jobPath As String = New CRAdmin.CRAdmin.CRJobWorld().BuildRelativePathFromJobPath(exe)
        Dim f As New CRAdmin.CRAdmin.CRJobStatusFunctions(StatusFile, 30)
        Try
            f.AddOrUpdateStatus(JobName, status, JobType, which, Now.ToShortDateString(), Now.ToLongTimeString(), Process.GetCurrentProcess().Id.ToString(), jobPath)
        Finally
            f.Cleanup()
        End Try
    End Sub

    Private Sub WriteLog(ByVal kind As CRAdmin.CRAdmin.CRLogEvent.LogEventTypes, ByVal message As String)
        Dim f As New CRAdmin.CRAdmin.CRLogEventFunctions(JobFile(""Log.crf""), 30)
        Try
            f.AddLogEvent(JobName, kind, message)
            f.ManualFlush()
        Finally
            f.Cleanup()
        End Try
        Console.WriteLine(kind.ToString() & "": "" & message)
    End Sub

    Private Sub SetControlFlag(ByVal flag As Integer)
        Dim c As New CRAdmin.CRAdmin.CRJobControl(JobFile(""Ctrl.crf""), 0)
        c.SetFlag(flag)
        c.CleanUp()
    End Sub

    ' A control flag other than 1 (what a reset writes) asks the job to stop: before its next step, or while a step's
    ' program or row loop runs.
    Private Function StopRequested() As Boolean
        Return IO.File.Exists(JobFile(""Ctrl.crf"")) AndAlso New CRAdmin.CRAdmin.CRJobControl(JobFile(""Ctrl.crf""), 0).GetFlag() <> 1
    End Function

    Private Sub BeginStep()
        If StopRequested() Then Throw New StopRequestedException()
        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Step "" & CurrentStep & "" started"")
        StepStatistics(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Running)
    End Sub

    ' The step's line in the job's statistics file (what the server and its clients show as the job's statistics).
    Private Sub StepStatistics(ByVal status As CRAdmin.CRAdmin.CRJobStatistics.StatusTypes)
        Dim f As New CRAdmin.CRAdmin.CRJobStatisticsFunctions(JobFile(""Stats.crf""), 30)
        Try
            f.AddOrUpdateStatistics(JobName, CurrentStep, CurrentStepType, status, StepRows, Now)
        Finally
            f.Cleanup()
        End Try
    End Sub

    Private Function OpenConnection(ByVal provider As String, ByVal connect As String) As DbConnection
        Dim cn As DbConnection = DbProviderFactories.GetFactory(provider).CreateConnection()
        cn.ConnectionString = connect
        cn.Open()
        Return cn
    End Function

    ' Statements are separated by ';' outside quotes.
    Private Shared Function SplitStatements(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        Dim cur As New Text.StringBuilder
        Dim quote As Char = Nothing
        For Each ch As Char In sql
            If quote <> Nothing Then
                If ch = quote Then quote = Nothing
            ElseIf ch = ""'""c OrElse ch = """"""""c Then
                quote = ch
            ElseIf ch = "";""c Then
                If cur.ToString().Trim() <> """" Then list.Add(cur.ToString().Trim())
                cur.Length = 0
                Continue For
            End If
            cur.Append(ch)
        Next
        If cur.ToString().Trim() <> """" Then list.Add(cur.ToString().Trim())
        Return list
    End Function

    Private Sub RunStatements(ByVal provider As String, ByVal connect As String, ByVal sql As String)
        Using cn As DbConnection = OpenConnection(provider, connect)
            For Each s As String In SplitStatements(sql)
                Using cmd As DbCommand = cn.CreateCommand()
                    cmd.CommandText = s
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Private Sub CallProcedure(ByVal provider As String, ByVal connect As String, ByVal name As String, ByVal parameters As String)
        Using cn As DbConnection = OpenConnection(provider, connect)
            Using cmd As DbCommand = cn.CreateCommand()
                cmd.CommandText = name
                cmd.CommandType = CommandType.StoredProcedure
                For Each line As String In parameters.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                    Dim p As DbParameter = cmd.CreateParameter()
                    p.ParameterName = line.Split(""=""c)(0).Trim()
                    p.Value = line.Substring(line.IndexOf(""=""c) + 1).Trim()
                    cmd.Parameters.Add(p)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' The current row of a reader, its columns by name (row!Name, row(""Name"") or row.Name in mapping code).
    Private Shared Function RowOf(ByVal rd As DbDataReader) As Object
        Dim d As New Dictionary(Of String, Object)
        For i As Integer = 0 To rd.FieldCount - 1
            d(rd.GetName(i)) = If(rd.IsDBNull(i), Nothing, rd.GetValue(i))
        Next
        Return New RowValues(d)
    End Function

    Private Class RowValues
        Inherits Dynamic.DynamicObject
        Private ReadOnly m_Values As IDictionary(Of String, Object)
        Public Sub New(ByVal values As IDictionary(Of String, Object))
            m_Values = values
        End Sub
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                For Each k As String In m_Values.Keys
                    If String.Compare(k, name, True) = 0 Then Return m_Values(k)
                Next
                Throw New ArgumentException(""No column "" & name)
            End Get
        End Property
        Public Overrides Function TryGetMember(ByVal binder As Dynamic.GetMemberBinder, ByRef result As Object) As Boolean
            result = Item(binder.Name)
            Return True
        End Function
    End Class

    ' Writes rows into one target table, committing every rowsPerTransaction rows.
    Private Class TableWriter
        Private ReadOnly m_Cn As DbConnection
        Private ReadOnly m_Cmd As DbCommand
        Private ReadOnly m_Every As Integer
        Private ReadOnly m_PostDML As String
        Private m_Tx As DbTransaction
        Private m_Count As Integer
        Public Sub New(ByVal provider As String, ByVal connect As String, ByVal table As String, ByVal columns As String, ByVal rowsPerTransaction As Integer,
                       ByVal deleteFirst As Boolean, ByVal createTable As String, ByVal preDML As String, ByVal postDML As String)
            m_Cn = DbProviderFactories.GetFactory(provider).CreateConnection()
            m_Cn.ConnectionString = connect
            m_Cn.Open()
            If createTable.Trim() <> """" Then
                Try
                    Exec(createTable)
                Catch
                    ' The table is there already.
                End Try
            End If
            If deleteFirst Then Exec(""DELETE FROM "" & table)
            If preDML.Trim() <> """" Then Exec(preDML)
            m_PostDML = postDML
            m_Every = Math.Max(1, rowsPerTransaction)
            Dim names As String() = columns.Split("",""c)
            Dim marker As String = If(provider = ""System.Data.Odbc"" OrElse provider = ""System.Data.OleDb"", ""?"", ""@p"")
            m_Cmd = m_Cn.CreateCommand()
            m_Cmd.CommandText = ""INSERT INTO "" & table & "" ("" & columns & "") VALUES ("" &
                String.Join("", "", names.Select(Function(n, i) If(marker = ""?"", ""?"", marker & i.ToString()))) & "")""
            For i As Integer = 0 To names.Length - 1
                Dim p As DbParameter = m_Cmd.CreateParameter()
                p.ParameterName = ""@p"" & i.ToString()
                m_Cmd.Parameters.Add(p)
            Next
        End Sub
        Private Sub Exec(ByVal sql As String)
            Using c As DbCommand = m_Cn.CreateCommand()
                c.CommandText = sql
                c.Transaction = m_Tx
                c.ExecuteNonQuery()
            End Using
        End Sub
        Public Sub Write(ByVal values As Object())
            If m_Tx Is Nothing Then m_Tx = m_Cn.BeginTransaction() : m_Cmd.Transaction = m_Tx
            For i As Integer = 0 To values.Length - 1
                m_Cmd.Parameters(i).Value = If(values(i), DBNull.Value)
            Next
            m_Cmd.ExecuteNonQuery()
            m_Count += 1
            If m_Count Mod m_Every = 0 Then m_Tx.Commit() : m_Tx = Nothing
        End Sub
        Public Sub Finish()
            If m_Tx IsNot Nothing Then m_Tx.Commit() : m_Tx = Nothing
            If m_PostDML.Trim() <> """" Then Exec(m_PostDML)
            m_Cn.Close()
        End Sub
    End Class

    Private Sub RunProgram(ByVal command As String, ByVal arguments As String, ByVal wait As Boolean, ByVal timeoutSeconds As Integer, ByVal input As String)
        Dim info As New ProcessStartInfo(command, arguments)
        info.UseShellExecute = False
        info.RedirectStandardInput = input IsNot Nothing
        info.WorkingDirectory = BaseDir
        Dim p As Process = Process.Start(info)
        If input IsNot Nothing Then
            p.StandardInput.Write(input)
            p.StandardInput.Close()
        End If
        If Not wait Then Exit Sub
        Dim started As Date = Now
        Do Until p.WaitForExit(500)
            If StopRequested() Then KillTree(p) : Throw New StopRequestedException()
            If timeoutSeconds > 0 AndAlso Now >= started.AddSeconds(timeoutSeconds) Then
                p.Kill()
                Throw New TimeoutException(command & "" did not end within "" & timeoutSeconds & "" seconds"")
            End If
        Loop
        If p.ExitCode <> 0 Then Throw New Exception(command & "" ended with exit code "" & p.ExitCode)
    End Sub

    ' Ends a program and the programs it started (a shell's commands): Process.Kill ends only the one process. On Unix the
    ' program is held (SIGSTOP) while its children are ended, so that a shell runs none of its further commands.
    Private Shared Sub KillTree(ByVal p As Process)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start(""/bin/sh"", ""-c """"kill -STOP "" & p.Id & ""; pkill -KILL -P "" & p.Id & ""; kill -KILL "" & p.Id & """""""").WaitForExit()
        Else
            Process.Start(""taskkill"", ""/T /F /PID "" & p.Id).WaitForExit()
        End If
    End Sub

    Private Sub RunShellLines(ByVal lines As String)
        For Each line As String In lines.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                RunProgram(""/bin/sh"", ""-c """""" & line.Replace("""""""", ""\"""""") & """""""", True, 0, Nothing)
            Else
                RunProgram(""cmd.exe"", ""/c "" & line, True, 0, Nothing)
            End If
        Next
    End Sub

    ' Runs another compiled job of the application domain (crj_<name>\<name>.exe under its Jobs folder) and waits for it.
    Private Sub RunJob(ByVal jobsFolder As String, ByVal name As String)
        If jobsFolder = """" Then jobsFolder = IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(BaseDir.TrimEnd(""\""c, ""/""c)))
        Dim found As String() = IO.Directory.GetFiles(jobsFolder, name & "".exe"", IO.SearchOption.AllDirectories)
        Dim exe As String = found.FirstOrDefault(Function(f) IO.Path.GetFileName(IO.Path.GetDirectoryName(f)).ToLower() = (""crj_"" & name).ToLower())
        If exe Is Nothing Then Throw New IO.FileNotFoundException(""Job "" & name & "" is not compiled under "" & jobsFolder)
        RunProgram(exe, """", True, 0, Nothing)
    End Sub

    Private Sub SendMail(ByVal server As String, ByVal port As Integer, ByVal from As String, ByVal recipients As String, ByVal subject As String,
                         ByVal body As String, ByVal attachments As String)
        Using m As New Net.Mail.MailMessage()
            m.From = New Net.Mail.MailAddress(from)
            For Each r As String In recipients.Split(New Char() {"";""c, "",""c}, StringSplitOptions.RemoveEmptyEntries)
                m.To.Add(r.Trim())
            Next
            m.Subject = subject
            m.Body = body
            For Each a As String In attachments.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                m.Attachments.Add(New Net.Mail.Attachment(a.Trim()))
            Next
            ' Mono marks SmtpClient obsolete; .NET Framework does not.
#Disable Warning BC40000
            Dim c As New Net.Mail.SmtpClient(server, port)
#Enable Warning BC40000
            c.Send(m)
        End Using
    End Sub

    Private Sub FtpTransfer(ByVal upload As Boolean, ByVal server As String, ByVal serverPath As String, ByVal user As String, ByVal password As String,
                            ByVal localPath As String, ByVal files As String, ByVal binary As Boolean)
        For Each f As String In files.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            Dim name As String = f.Trim()
            Dim uri As String = ""ftp://"" & server & ""/"" & serverPath.Trim(""/""c) & If(serverPath.Trim(""/""c) = """", """", ""/"") & IO.Path.GetFileName(name)
            Dim local As String = IO.Path.Combine(localPath, IO.Path.GetFileName(name))
            Dim req As Net.FtpWebRequest = CType(Net.WebRequest.Create(uri), Net.FtpWebRequest)
            req.Credentials = New Net.NetworkCredential(user, password)
            req.UseBinary = binary
            If upload Then
                req.Method = Net.WebRequestMethods.Ftp.UploadFile
                Dim data As Byte() = IO.File.ReadAllBytes(local)
                Using s As IO.Stream = req.GetRequestStream()
                    s.Write(data, 0, data.Length)
                End Using
                req.GetResponse().Close()
            Else
                req.Method = Net.WebRequestMethods.Ftp.DownloadFile
                Using r As Net.WebResponse = req.GetResponse(), s As IO.Stream = r.GetResponseStream(), o As IO.Stream = IO.File.Create(local)
                    s.CopyTo(o)
                End Using
            End If
        Next
    End Sub
"
    End Class

End Namespace
