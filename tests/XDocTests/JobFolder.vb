Imports Xunit
Imports System.IO
Imports XDoc.CRDocument

''' <summary>An application domain laid out as the server keeps it, in a temporary folder: Root/Domain/Jobs/..., the
''' domain's job status file, and the design of each job beside its crj_ folder.</summary>
Friend Class JobFolder
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "xdoc" & Guid.NewGuid.ToString("N").Substring(0, 8))
    Public Const Domain As String = "SharedDomain"

    Public Sub New()
        Directory.CreateDirectory(Jobs)
    End Sub

    Public ReadOnly Property Jobs() As String
        Get
            Return Path.Combine(Root, Domain, "Jobs")
        End Get
    End Property

    Public ReadOnly Property StatusFile() As String
        Get
            Return Path.Combine(Root, Domain, "CRJobStatus.xml")
        End Get
    End Property

    Public Function Exe(ByVal Job As String) As String
        Return Path.Combine(Jobs, "crj_" & Job, Job & ".exe")
    End Function

    Public Function AppDomain() As CRAdmin.CRAdmin.CRApplicationDomain
        Return New CRAdmin.CRAdmin.CRApplicationDomain(Root, Domain, "1", "", "admin")
    End Function

    ''' <summary>Saves the design where the server keeps it.</summary>
    Public Sub Save(ByVal Doc As XDocument)
        Dim io As New xDocumentIO
        io.SerializeDocToFile(Doc, Path.Combine(Jobs, Doc.DesignName & ".xml"))
    End Sub

    ''' <summary>Generates and compiles the job as the server does; the compiler's errors.</summary>
    Public Function Compile(ByVal Doc As XDocument) As CRCodeDom
        Dim c As New CRCompiler With {.Document = Doc, .AppDomain = AppDomain(), .InstanceLocation = CRCompiler.InstanceLocations.Server}
        Dim vb As String = Path.Combine(Jobs, "crj_" & Doc.DesignName, Doc.DesignName & ".vb")
        Assert.True(c.GenerateCode(vb, "", CRCompiler.CodeTypes.JobFramework, StatusFile, Root), c.ErrorString)
        Dim dom As New CRCodeDom(vb, Exe(Doc.DesignName), True)
        Assert.True(dom.CompileVB())
        Return dom
    End Function

    ''' <summary>Runs a compiled job as the server would and returns its exit code.</summary>
    Public Function Run(ByVal Job As String) As Integer
        Dim info As New ProcessStartInfo("mono", """" & Exe(Job) & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(120000))
            Return p.ExitCode
        End Using
    End Function

    Public Function Status(ByVal Job As String) As CRAdmin.CRAdmin.CRJobStatus.StatusTypes
        Dim f As New CRAdmin.CRAdmin.CRJobStatusFunctions(StatusFile, 30)
        Try
            Assert.True(f.LoadJobStatusList())
            Return f.JobStatusCollection.ItemData(Job).JobStatus
        Finally
            f.Cleanup()
        End Try
    End Function

    Public Function LogMessages(ByVal Job As String) As List(Of String)
        Dim f As New CRAdmin.CRAdmin.CRLogEventFunctions(Path.Combine(Jobs, "crj_" & Job, Job & "Log.crf"), 30)
        Try
            Return f.LogEvents.Cast(Of CRAdmin.CRAdmin.CRLogEvent).Select(Function(e) e.LogEventType.ToString & ": " & e.LogEventMessage).ToList
        Finally
            f.Cleanup()
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>A step of the kind DragType added to the design at (X, Y).</summary>
    Public Shared Function AddStep(Of T As CRObjectIcon)(ByVal Doc As XDocument, ByVal DragType As String, ByVal Name As String, ByVal X As Integer, ByVal Y As Integer) As T
        Dim o As CRObjectIcon = Doc.AddCRObjectIcon(Nothing, Nothing, False, DragType, X, Y)
        o.Name = Name
        Return CType(o, T)
    End Function
End Class
