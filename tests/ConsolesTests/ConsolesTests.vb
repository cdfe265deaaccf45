Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

''' <summary>The alert-summary console (001 SelsaLia.exe) run as the scheduler runs it: no arguments, its settings beside it.</summary>
Public Class SelsaLiaTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    <Fact>
    Public Sub AlertSummary_MailsEachUserTheirOwnAlerts()
        Dim report As Integer = S.AddDocument("OLAPREPORT", "/OlapReports/admin/Stock" & Guid.NewGuid.ToString("N") & ".XML", "Stock", S.AdminId)
        Dim carl As String = "carl", dora As String = "dora"
        Dim carlId As Integer = User(carl, True), doraId As Integer = User(dora, True)
        Alert(report, carlId, "Stock", "1200", "Carl's low stock", "3", "20261214")
        Alert(report, doraId, "Sales", "5", "Dora's slow sales", "0", "")
        Using smtp As New SmtpSink
            Dim run As ConsoleRun = RunSelsaLia(S.Url, smtp.Port)
            Dim toCarl As String = smtp.MailTo(carl & "@example.com")
            Assert.Contains("Carl's low stock", toCarl)
            Assert.Contains("1,200", toCarl)
            Assert.Contains("****", toCarl)
            Assert.DoesNotContain("Dora's", toCarl)
            Assert.Contains("Subject: ValtaTec Alerts " & Now.ToShortDateString, toCarl)
            Assert.Contains("Dora's slow sales", smtp.MailTo(dora & "@example.com"))
            Assert.Contains(carl & "@example.com     Success...", run.Log)
            Assert.Contains(dora & "@example.com     Success...", run.Log)
        End Using
    End Sub

    <Fact>
    Public Sub AlertSummary_HidesAlertsSuppressedUntilLaterAndLogsAUserWithoutAddress()
        Dim report As Integer = S.AddDocument("OLAPREPORT", "/OlapReports/admin/Quiet" & Guid.NewGuid.ToString("N") & ".XML", "Quiet", S.AdminId)
        Dim other As Integer = S.AddDocument("OLAPREPORT", "/OlapReports/admin/Loud" & Guid.NewGuid.ToString("N") & ".XML", "Loud", S.AdminId)
        Dim erinName As String = "erin", fredName As String = "fred"
        Dim erin As Integer = User(erinName, True), noAddress As Integer = User(fredName, False)
        Alert(report, erin, "Quiet", "1", "Suppressed for now", "1", "")
        S.Proxy().UpdateAlertUserDetailField(report, erin, "SUPPRESS_UNTIL", Now.AddDays(2).ToString("yyyyMMdd"), "c")
        Alert(other, erin, "Loud", "2", "Suppression over", "1", "")
        S.Proxy().UpdateAlertUserDetailField(other, erin, "SUPPRESS_UNTIL", Now.AddDays(-2).ToString("yyyyMMdd"), "c")
        Alert(report, noAddress, "Quiet", "1", "No one to tell", "1", "")
        Using smtp As New SmtpSink
            Dim run As ConsoleRun = RunSelsaLia(S.Url, smtp.Port)
            Dim toErin As String = smtp.MailTo(erinName & "@example.com")
            Assert.Contains("Suppression over", toErin)
            Assert.DoesNotContain("Suppressed for now", toErin)
            Assert.Contains("Error: Unable to send email to user [" & fredName & "] because the email address is empty", run.Log)
            Assert.Contains(erinName & "@example.com     Success...", run.Log)
        End Using
    End Sub

    <Fact>
    Public Sub AlertSummary_SendsNothingWhenTheServiceCannotBeReached()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim deadUrl As String = "http://127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/LanreVex/LanreVexWebServices.asmx"
        l.Stop()
        Using smtp As New SmtpSink
            Dim run As ConsoleRun = RunSelsaLia(deadUrl, smtp.Port)
            Assert.Contains("Error at GetAlertsEx", run.Log)
            Assert.Contains("Alert Table is Nothing... exiting", run.Log)
            Assert.Empty(smtp.Mails)
        End Using
    End Sub

    ''' <summary>A user of a name made unique (the service is shared by the tests), with the address name@example.com or none.</summary>
    Private Function User(ByRef name As String, ByVal withAddress As Boolean) As Integer
        name &= Guid.NewGuid.ToString("N").Substring(0, 6)
        Return CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD, EMAIL) VALUES (@p0, 'x', @p1); SELECT last_insert_rowid()", name, If(withAddress, name & "@example.com", Nothing)))
    End Function

    ''' <summary>An alert detail row stored through the web method the consoles write it with.</summary>
    Private Sub Alert(ByVal report As Integer, ByVal userId As Integer, ByVal category As String, ByVal count As String, ByVal text As String, ByVal severity As String, ByVal lastRan As String)
        Dim ws = S.Proxy()
        ws.UpdateAlertUserDetailField(report, userId, "CATEGORY_NAME", category, "c")
        ws.UpdateAlertUserDetailField(report, userId, "RECORD_COUNT", count, "c")
        ws.UpdateAlertUserDetailField(report, userId, "ALERT_TEXT", text, "c")
        ws.UpdateAlertUserDetailField(report, userId, "CATEGORY", severity, "c")
        If lastRan <> "" Then ws.UpdateAlertUserDetailField(report, userId, "LAST_RAN_ON", lastRan, "c")
    End Sub

    ''' <summary>Runs SelsaLia.exe from a fresh copy of its folder, its web-service URL and SMTP server set beside it.</summary>
    Private Function RunSelsaLia(ByVal serviceUrl As String, ByVal smtpPort As Integer) As ConsoleRun
        Dim run As New ConsoleRun("001_SelsaLiaLanreVex", "SelsaLia.exe")
        File.WriteAllText(Path.Combine(run.Folder, "BlueSkyConfig.xml"),
            "<CRInit><BlueSkyEnterpriseWebServiceURL>" & serviceUrl & "</BlueSkyEnterpriseWebServiceURL></CRInit>")
        File.WriteAllText(Path.Combine(run.Folder, "AlertEmailConfig.xml"),
            "<AlertEmailConfiguration><SMTPServer>127.0.0.1</SMTPServer><Port>" & smtpPort & "</Port>" &
            "<SendFrom>alerts@example.com</SendFrom><SubjectLine>ValtaTec Alerts &lt;CRP&gt;SYSTEMDATE&lt;/CRP&gt;</SubjectLine></AlertEmailConfiguration>")
        run.Start("")
        run.Log = File.ReadAllText(Path.Combine(run.Folder, "SelsaLia.log"))
        Directory.Delete(run.Folder, True)
        Return run
    End Function

End Class

''' <summary>The consoles that the scheduler starts with arguments (033, 042) tell a wrong argument list on their output.</summary>
Public Class ConsoleArgumentsTests

    <Fact>
    Public Sub BuildSSOlapDatasets_ReportsAReportIdThatIsNoNumber()
        Dim run As New ConsoleRun("033_BuildSSOlapDatasetsLanreVex", "BuildSSOlapDatasets.exe")
        run.Start("Stock")
        Directory.Delete(run.Folder, True)
        Assert.Contains("<exepath> <ReportId> [RunToRunFor] [TRACE]", run.Output)
    End Sub

    <Fact>
    Public Sub UpdateAlertCount_ReportsAMissingCachePath()
        Dim run As New ConsoleRun("042_UpdateAlertCount", "UpdateAlertCount.exe")
        run.Start("12 7")
        Directory.Delete(run.Folder, True)
        Assert.Contains("<exepath> <ReportId> <AlertUserId> <""CachePath"">", run.Output)
    End Sub

End Class

''' <summary>A console program's output folder copied to a temporary folder and its exe run there under Mono.</summary>
Public Class ConsoleRun
    Public ReadOnly Folder As String
    Private ReadOnly m_Exe As String
    Public Log As String
    Public Output As String

    Public Sub New(ByVal part As String, ByVal exe As String)
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, part))
            root = Path.GetDirectoryName(root)
        Loop
        Dim built As String = Directory.GetFiles(Path.Combine(root, part, "src", "bin"), exe, SearchOption.AllDirectories).First
        Folder = Path.Combine(Path.GetTempPath(), "console" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        For Each f As String In Directory.GetFiles(Path.GetDirectoryName(built))
            File.Copy(f, Path.Combine(Folder, Path.GetFileName(f)))
        Next
        m_Exe = Path.Combine(Folder, exe)
    End Sub

    Public Sub Start(ByVal arguments As String)
        Dim psi As New ProcessStartInfo("mono", """" & m_Exe & """ " & arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Folder}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Output = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(120000), "the console did not end")
        End Using
    End Sub
End Class
