Imports System.IO
Imports System.Text
Imports QueryDesigner.QueryDesignObjects

Namespace Documents

    ''' <summary>
    ''' Generates the VB source of the job that builds a dataset's cache on the CR server (003 compiles it beside the
    ''' dataset's Workbook.xml and runs it there): a console program that runs each world query of the design (its
    ''' RuntimeSQL, parameters put in, on its RuntimeConnectionObj's database through the ADO.NET provider of its kind)
    ''' and loads the rows into CACHE.DB beside it, one table per query alias as the client's join reads them, stamps
    ''' the cache's refresh time, and for an alert run (report and alert user given) has 042's UpdateAlertCount, beside
    ''' the server, count the rows for the alert user. Local queries are left to the client, which adds them to the
    ''' downloaded cache. The job reports as ZENTAVIODatasetJob in the status, log, statistics and control files that the
    ''' server hands the client (ZENTAVIODatasetJob*.crf), the log of its last run in LastLog.crf; it stops before its
    ''' next query when its control flag is set to stop (Stopped) and on a failing query (Aborted). A dataset job calls
    ''' no code-store function, so the code store is not compiled in.
    ''' </summary>
    Public Class DatasetJobCompiler

        Public Enum InstanceLocations
            Cache
        End Enum
        Public Enum CodeTypes
            Cache
        End Enum

        Public Property Document() As DatasetDocument
        Public Property InstanceLocation() As InstanceLocations = InstanceLocations.Cache
        Public Property LastCodeRun() As String = ""
        Public Property ErrorString() As String = ""

        Private m_Code As StringBuilder

        ''' <summary>Writes the job's source to SaveDirectory\VBFileName (and LastCodeRun); ReportId and AlertUserId
        ''' are the alert run's (0 for none); ServerPath is the server's folder, where the job finds the providers and
        ''' UpdateAlertCount. False, with ErrorString, when the design cannot be made into a job.</summary>
        Public Function GenerateCode(ByVal VBFileName As String, ByVal SaveDirectory As String, ByVal CodeType As CodeTypes,
                                     ByVal CodeStoreFile As String, ByVal ReportId As String, ByVal AlertUserId As String,
                                     ByVal ServerPath As String) As Boolean
            ErrorString = ""
            Try
                If Document Is Nothing Then Throw New InvalidOperationException("No dataset design to compile.")
                m_Code = New StringBuilder
                L("' Dataset " & Document.DesignName & ": its cache job, generated from its design by the dataset job compiler.")
                L("Option Strict Off")
                L("Option Explicit On")
                L("Imports System.Data.Common")
                L("")
                L("Public Module DatasetJob")
                L("    Private Const ServerPath As String = " & Q(ServerPath.TrimEnd("\"c, "/"c)))
                L("")
                L("    Public Function Main() As Integer")
                L("        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf FromServer")
                L("        IO.File.Delete(JobFile(""LastLog.crf""))")
                L("        SetControlFlag(1)")
                L("        ' A new entry of a status file starts as NotCompiled (017): the first write makes it, the second marks it running.")
                L("        SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom)")
                L("        SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom)")
                L("        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Dataset "" & " & Q(Document.DesignName) & " & "" started"")")
                L("        Try")
                For Each dsq As DatasetQuery In Document.DatasetArray
                    If dsq.DatasetQueryType <> DatasetQuery.DatasetQueryTypes.World Then Continue For
                    Dim qd As QueryDocument = dsq.QueryDoc
                    If qd Is Nothing OrElse qd.RuntimeConnectionObj Is Nothing Then
                        Throw New InvalidOperationException("Dataset Query Runtime Connection object has not been initialized (" & dsq.Alias & ")")
                    End If
                    Dim sql As String = qd.RuntimeSQL
                    If qd.RuntimeParameters IsNot Nothing AndAlso qd.RuntimeParameters.Count > 0 Then sql = qd.RuntimeParameters.ReplaceParameterValues(sql)
                    L("            LoadQuery(" & Q(dsq.Alias) & ", " & Q(dsq.Name) & ", " & Q(ProviderOf(qd.RuntimeConnectionObj.ConnectionType)) & ", " &
                      Q(qd.RuntimeConnectionObj.BuildConnectString(True)) & ", " & Q(sql) & ")")
                Next
                L("            StampRefreshTime()")
                If Val(ReportId) > 0 AndAlso Val(AlertUserId) > 0 Then L("            UpdateAlertCount(" & Q(ReportId) & ", " & Q(AlertUserId) & ")")
                L("        Catch ex As StopRequestedException")
                L("            WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Warning, ""Dataset stopped on request before "" & CurrentStep)")
                L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Stopped, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
                L("            Return 2")
                L("        Catch ex As Exception")
                L("            WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Error, CurrentStep & "" failed: "" & ex.Message)")
                L("            SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Aborted, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
                L("            Return 1")
                L("        End Try")
                L("        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Dataset "" & " & Q(Document.DesignName) & " & "" finished"")")
                L("        SetStatus(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Finished, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateTo)")
                L("        Return 0")
                L("    End Function")
                L(RuntimeHelpers)
                L("End Module")
                LastCodeRun = m_Code.ToString
                File.WriteAllText(SaveDirectory & VBFileName, LastCodeRun)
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

        ''' <summary>The DbProviderFactories name of a database kind, as 005's DBInstance opens it.</summary>
        Private Shared Function ProviderOf(ByVal Kind As ConnectionTypes) As String
            Select Case Kind
                Case ConnectionTypes.SqlLite : Return "System.Data.SQLite"
                Case ConnectionTypes.MySQL : Return "MySql.Data.MySqlClient"
                Case ConnectionTypes.PostgreSQL : Return "Npgsql"
                Case ConnectionTypes.Odbc : Return "System.Data.Odbc"
                Case ConnectionTypes.Oledb : Return "System.Data.OleDb"
                Case ConnectionTypes.MsSql : Return "System.Data.SqlClient"
                Case ConnectionTypes.Oracle : Return "System.Data.OracleClient"
                Case ConnectionTypes.Teradata : Return "Teradata.Client.Provider"
                Case ConnectionTypes.DB2 : Return "IBM.Data.DB2"
            End Select
            Throw New NotSupportedException("No provider serves " & Kind.ToString & " databases.")
        End Function

        ''' <summary>The job's files, its databases and the alert count.</summary>
        Private Const RuntimeHelpers As String = "
    Private Const JobName As String = ""ZENTAVIODatasetJob""
    Private ReadOnly BaseDir As String = AppDomain.CurrentDomain.BaseDirectory
    Private CurrentStep As String = ""Dataset""

    Private Class StopRequestedException
        Inherits Exception
    End Class

    Private Function JobFile(ByVal name As String) As String
        Return IO.Path.Combine(BaseDir, name)
    End Function

    ' The providers the server holds (MariaDB's, PostgreSQL's and what they load) come from the server's folder.
    Private Function FromServer(ByVal sender As Object, ByVal e As ResolveEventArgs) As Reflection.Assembly
        Dim f As String = IO.Path.Combine(ServerPath, New Reflection.AssemblyName(e.Name).Name & "".dll"")
        Return If(IO.File.Exists(f), Reflection.Assembly.LoadFrom(f), Nothing)
    End Function

    Private Sub SetStatus(ByVal status As CRAdmin.CRAdmin.CRJobStatus.StatusTypes, ByVal which As CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag)
        Dim f As New CRAdmin.CRAdmin.CRJobStatusFunctions(JobFile(""ZENTAVIODatasetJobStatus.crf""), 30)
        Try
            f.AddOrUpdateStatus(JobName, status, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Job, which, Now.ToShortDateString(), Now.ToLongTimeString(),
                                Process.GetCurrentProcess().Id.ToString(), Reflection.Assembly.GetExecutingAssembly().Location)
        Finally
            f.Cleanup()
        End Try
    End Sub

    ' Each event goes to the job's log and to the log of this run.
    Private Sub WriteLog(ByVal kind As CRAdmin.CRAdmin.CRLogEvent.LogEventTypes, ByVal message As String)
        For Each name As String In {""ZENTAVIODatasetJobLog.crf"", ""LastLog.crf""}
            Dim f As New CRAdmin.CRAdmin.CRLogEventFunctions(JobFile(name), 30)
            Try
                f.AddLogEvent(JobName, kind, message)
                f.ManualFlush()
            Finally
                f.Cleanup()
            End Try
        Next
        Console.WriteLine(kind.ToString() & "": "" & message)
    End Sub

    Private Sub Statistic(ByVal status As CRAdmin.CRAdmin.CRJobStatistics.StatusTypes, ByVal rows As Long)
        Dim f As New CRAdmin.CRAdmin.CRJobStatisticsFunctions(JobFile(""ZENTAVIODatasetJobStats.crf""), 30)
        Try
            f.AddOrUpdateStatistics(JobName, CurrentStep, ""World"", status, rows, Now)
        Finally
            f.Cleanup()
        End Try
    End Sub

    Private Sub SetControlFlag(ByVal flag As Integer)
        Dim c As New CRAdmin.CRAdmin.CRJobControl(JobFile(""ZENTAVIODatasetJobCtrl.crf""), 0)
        c.SetFlag(flag)
        c.CleanUp()
    End Sub

    ' A control flag other than 1 (what the server's stop writes) stops the job.
    Private Sub CheckStop()
        Dim c As New CRAdmin.CRAdmin.CRJobControl(JobFile(""ZENTAVIODatasetJobCtrl.crf""), 0)
        Dim flag As Integer = c.GetFlag()
        c.CleanUp()
        If flag <> 1 Then Throw New StopRequestedException()
    End Sub

    Private Function Open(ByVal provider As String, ByVal connect As String) As DbConnection
        Dim cn As DbConnection = DbProviderFactories.GetFactory(provider).CreateConnection()
        cn.ConnectionString = connect
        cn.Open()
        Return cn
    End Function

    Private Function OpenCache() As DbConnection
        Return Open(""System.Data.SQLite"", ""Data Source="" & JobFile(""CACHE.DB""))
    End Function

    Private Sub Exec(ByVal cn As DbConnection, ByVal sql As String, ParamArray values As Object())
        Using c As DbCommand = cn.CreateCommand()
            c.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim p As DbParameter = c.CreateParameter()
                p.ParameterName = ""@p"" & i.ToString()
                p.Value = values(i)
                c.Parameters.Add(p)
            Next
            c.ExecuteNonQuery()
        End Using
    End Sub

    ' The column of the cache table, typed as the client types the tables it loads itself.
    Private Function CacheColumn(ByVal name As String, ByVal index As Integer, ByVal schema As DataRow) As String
        If name.Trim() = """" Then name = ""Column"" & (index + 1).ToString()
        If name.Contains("" "") Then name = ""["" & name.Trim(""[""c, ""]""c) & ""]""
        Dim size As Integer = If(IsDBNull(schema(""ColumnSize"")), 100, CInt(schema(""ColumnSize"")))
        Dim precision As Integer = If(IsDBNull(schema(""NumericPrecision"")), 38, CInt(schema(""NumericPrecision"")))
        Dim scale As Integer = If(IsDBNull(schema(""NumericScale"")), 4, CInt(schema(""NumericScale"")))
        Select Case schema(""DataType"").ToString()
            Case ""System.String"" : Return name & "" VARCHAR("" & size & "")""
            Case ""System.Int16"", ""System.Int32"", ""System.Int64"" : Return name & "" NUMBER("" & Math.Max(size, precision) & "")""
            Case ""System.Single"", ""System.Double"", ""System.Decimal"" : Return name & "" NUMBER("" & precision & "","" & scale & "")""
            Case ""System.DateTime"" : Return name & "" DATE""
        End Select
        Return name
    End Function

    ' Runs one query on its world's database; its rows become the cache table named after its alias.
    Private Sub LoadQuery(ByVal tableName As String, ByVal queryName As String, ByVal provider As String, ByVal connect As String, ByVal sql As String)
        CurrentStep = tableName & "": "" & queryName
        CheckStop()
        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Query "" & CurrentStep & "" started"")
        Statistic(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Running, 0)
        Dim rows As Long = 0
        Using source As DbConnection = Open(provider, connect), query As DbCommand = source.CreateCommand()
            query.CommandText = sql
            query.CommandTimeout = 0
            Using rd As DbDataReader = query.ExecuteReader(), cache As DbConnection = OpenCache(), insert As DbCommand = cache.CreateCommand()
                Dim schema As DataTable = rd.GetSchemaTable()
                Dim columns As New List(Of String), markers As New List(Of String)
                For i As Integer = 0 To rd.FieldCount - 1
                    columns.Add(CacheColumn(rd.GetName(i), i, schema.Rows(i)))
                    markers.Add(""@p"" & i.ToString())
                    Dim p As DbParameter = insert.CreateParameter()
                    p.ParameterName = markers(i)
                    insert.Parameters.Add(p)
                Next
                Exec(cache, ""DROP TABLE IF EXISTS "" & tableName)
                Exec(cache, ""CREATE TABLE "" & tableName & "" ("" & String.Join("", "", columns) & "")"")
                insert.CommandText = ""INSERT INTO "" & tableName & "" VALUES ("" & String.Join("", "", markers) & "")""
                Dim tx As DbTransaction = Nothing
                While rd.Read()
                    If tx Is Nothing Then
                        tx = cache.BeginTransaction()
                        insert.Transaction = tx
                    End If
                    For i As Integer = 0 To rd.FieldCount - 1
                        Dim v As Object = rd.GetValue(i)
                        insert.Parameters(i).Value = If(TypeOf v Is Date, CDate(v).ToString(""yyyy-MM-dd HH:mm:ss""), v)
                    Next
                    insert.ExecuteNonQuery()
                    rows += 1
                    If rows Mod 1000 = 0 Then
                        tx.Commit()
                        tx = Nothing
                        Statistic(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Running, rows)
                        CheckStop()
                    End If
                End While
                If tx IsNot Nothing Then tx.Commit()
            End Using
        End Using
        Statistic(CRAdmin.CRAdmin.CRJobStatistics.StatusTypes.Finished, rows)
        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Query "" & CurrentStep & "": "" & rows & "" rows"")
    End Sub

    ' The time the client shows as the cache's last refresh.
    Private Sub StampRefreshTime()
        CurrentStep = ""Refresh time""
        Using cache As DbConnection = OpenCache()
            Exec(cache, ""DROP TABLE IF EXISTS DB7570_LAST_REFRESHED"")
            Exec(cache, ""CREATE TABLE DB7570_LAST_REFRESHED (LAST_REFRESHED VARCHAR(50))"")
            Exec(cache, ""INSERT INTO DB7570_LAST_REFRESHED VALUES (@p0)"", Format(Now, ""MM/dd/yyyy hh:mm:ss tt""))
        End Using
    End Sub

    ' 042 reads this folder's Workbook.xml and CACHE.DB and stores the alert user's record count.
    Private Sub UpdateAlertCount(ByVal reportId As String, ByVal alertUserId As String)
        CurrentStep = ""Alert count""
        CheckStop()
        Dim info As New ProcessStartInfo(IO.Path.Combine(ServerPath, ""UpdateAlertCount.exe""), reportId & "" "" & alertUserId & "" """""" & BaseDir & """""""")
        info.UseShellExecute = False
        Using p As Process = Process.Start(info)
            p.WaitForExit()
        End Using
        WriteLog(CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, ""Alert count of report "" & reportId & "" updated for user "" & alertUserId)
    End Sub
"
    End Class

End Namespace
