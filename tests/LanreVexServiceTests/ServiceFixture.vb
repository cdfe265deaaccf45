Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Mono.Data.Sqlite
Imports NorteVo.LanreVex

''' <summary>Starts the LanreVex web-service stand-in from a copy of stubs/LanreVexService (so its data folder is new)
''' on a free loopback port, and hands out proxies pointed at it.</summary>
Public Class ServiceFixture
    Implements IDisposable

    Private ReadOnly m_Process As Process
    Public ReadOnly Folder As String
    Public ReadOnly Url As String
    Public ReadOnly Sep As String
    Public ReadOnly Home As String
    Public ReadOnly AdminId As Integer
    ''' <summary>The port that the copy's Web.config names for its SMTP server (on 127.0.0.1): a test's SmtpSink listens there.</summary>
    Public ReadOnly SmtpPort As Integer
    ''' <summary>The port that the copy's Web.config names for the CR job server (on 127.0.0.1): a test's server listens there.</summary>
    Public ReadOnly ZentavioPort As Integer

    Public Sub New()
        ' The providers a test project's config registers are read before the first web-service call: in the test
        ' runner's application domain Mono then reads the configuration through its web configuration, without them.
        Common.DbProviderFactories.GetFactoryClasses()
        Dim source As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(source, "stubs", "LanreVexService"))
            source = Path.GetDirectoryName(source)
        Loop
        source = Path.Combine(source, "stubs", "LanreVexService")
        Folder = Path.Combine(Path.GetTempPath(), "lanrevex" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "bin"))
        File.Copy(Path.Combine(source, "LanreVexWebServices.asmx"), Path.Combine(Folder, "LanreVexWebServices.asmx"))
        SmtpPort = FreePort()
        ZentavioPort = FreePort()
        File.WriteAllText(Path.Combine(Folder, "Web.config"), File.ReadAllText(Path.Combine(source, "Web.config")).Replace(
            "<add key=""SMTPPort"" value=""25"" />", "<add key=""SMTPPort"" value=""" & SmtpPort & """ />").Replace(
            "<add key=""ZENTAVIOPort"" value=""7570"" />", "<add key=""ZENTAVIOPort"" value=""" & ZentavioPort & """ />"))
        File.Copy(Path.Combine(source, "ELDENIAMessagesService.asmx"), Path.Combine(Folder, "ELDENIAMessagesService.asmx"))
        File.Copy(Path.Combine(source, "ELDENIAMessages.txt"), Path.Combine(Folder, "ELDENIAMessages.txt"))
        For Each f As String In Directory.GetFiles(Path.Combine(source, "bin"))
            File.Copy(f, Path.Combine(Folder, "bin", Path.GetFileName(f)))
        Next
        Dim port As Integer = FreePort()
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Folder, "bin", "LanreVexService.exe") & """ " & port) With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        m_Process = Process.Start(psi)
        Url = "http://127.0.0.1:" & port & "/LanreVex/LanreVexWebServices.asmx"
        For i As Integer = 1 To 60
            Try
                If Proxy().PingSimple() = "[OK]" Then Exit For
            Catch ex As WebException
                Threading.Thread.Sleep(500)
            End Try
        Next
        Dim ping() As String = Proxy().Ping("c").Split("-"c)
        Sep = ping(1)
        Home = ping(4)
        AdminId = CInt(Proxy().GetUserId("admin", "c").Split({Sep}, StringSplitOptions.None)(1))
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>The stand-in's proxy; a call that reaches a CR job server started in a new folder waits out its first start
    ''' (about 31 seconds for each settings file it finds missing, CRImports.xml and CRAssemblies.xml, before it writes one).</summary>
    Public Function Proxy() As LanreVexWebServices
        Return New LanreVexWebServices With {.Url = Url, .Timeout = 300000}
    End Function

    ''' <summary>The fields of an "[OK]&lt;sep&gt;..." reply, as NorteVo.Parsers split them.</summary>
    Public Function Fields(ByVal reply As String) As String()
        Return reply.Split({Sep}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Test data the slice has no web method to write (roles, shares, profiles, reports): straight into the store.</summary>
    Public Function Exec(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(Folder, "App_Data", "LanreVex.db"))
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                For i As Integer = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A document the slice has no save method for: its file and its record.</summary>
    Public Function AddDocument(ByVal type As String, ByVal relPath As String, ByVal name As String, ByVal ownerId As Integer) As Integer
        Dim id As Integer = CInt(Fields(Proxy().GetUniqueId("c"))(1))
        Directory.CreateDirectory(Path.GetDirectoryName(Home & relPath))
        File.WriteAllText(Home & relPath, "<" & type & "/>")
        Exec("INSERT INTO OBJECTS (OBJECT_ID, OBJECT_TYPE, PATH, NAME, OWNER_ID) VALUES (@p0, @p1, @p2, @p3, @p4)", id, type, relPath, name, ownerId)
        Return id
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Process.HasExited Then m_Process.Kill()
        m_Process.Dispose()
        Directory.Delete(Folder, True)
    End Sub

End Class
