Imports System.IO
Imports BeldeTia.LorsaBex
Imports CRAdmin.CRAdmin
Imports CRUsersRoles.CRAdmin
Imports PelreTo.PririRia
Imports Xunit

''' <summary>App domains, users and roles, administered as 011's forms send the requests.</summary>
<Collection("server")>
Public Class AdminRequestTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Function Domains(ByVal Reply As Object) As Dictionary(Of String, String)
        Return CType(Reply, CRApplicationDomain()).ToDictionary(Function(d) d.m_ApplicationDomainName, Function(d) d.m_FilePath)
    End Function

    Private Function UsersAndRoles() As CRUsersAndRoleData
        Return CType(S.Ask("ADMIN_REQUESTUSERSANDROLES", Nothing, "PROCESSUSERSANDROLES"), CRUsersAndRoleData)
    End Function

    Private Function RolesOf(ByVal User As String) As String()
        Return UsersAndRoles().UserRoles.GetRoles(User).Cast(Of CRUserRole).Select(Function(r) r.Rolename & "@" & r.AppDomainName).OrderBy(Function(r) r).ToArray
    End Function

    Private Sub AskOK(ByVal Command As String, ByVal Reply As String, ByVal Message As String, ByVal UDF1 As String, Optional ByVal UDF2 As String = Nothing)
        Dim m As New CRSimpleMessage(Message) With {.UDF1 = UDF1, .UDF2 = UDF2}
        Assert.Equal("OK", CType(S.Ask(Command, m, Reply), CRSimpleMessage).Message)
    End Sub

    Private Function SignsOn(ByVal User As String, ByVal Password As String) As Boolean
        Dim c As New VISServer
        Dim ok As Boolean = c.Connect("127.0.0.1", S.Port.ToString, User, Password) = VISServer.ConnectionInfo.OK
        c.Close()
        Return ok
    End Function

    <Fact>
    Public Sub AppDomainIsAddedEditedAndDeletedWithItsRoles()
        Dim name As String = "Sales" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim first As String = Path.Combine(Path.GetTempPath(), "srvdom" & Guid.NewGuid.ToString("N")) & "\"
        Dim second As String = Path.Combine(Path.GetTempPath(), "srvdom" & Guid.NewGuid.ToString("N")) & "\"
        Try
            Dim added = Domains(S.Ask("ADMIN_ADDAPPDOMAIN", New CRApplicationDomain(first, name, "", "", "administrator"), "ADMIN_PROCESSAPPDOMAINLIST"))
            Assert.Equal(first, added(name))
            Assert.True(Directory.Exists(first & name & "\Jobs"))
            Assert.Equal({"Administer@" & name, "Design@" & name, "JobControl@" & name},
                         RolesOf("administrator").Where(Function(r) r.EndsWith("@" & name)).ToArray)
            Dim c As VISServer = S.Connect()
            Assert.Contains(name, c.GetAppDomains().Cast(Of ApplicationDomain).Select(Function(d) d.ApplicationDomainName))
            c.Close()

            Dim edited = Domains(S.Ask("ADMIN_EDITAPPDOMAIN", New CRApplicationDomain(second, name, "", "", "administrator"), "ADMIN_PROCESSAPPDOMAINLIST"))
            Assert.Equal(second, edited(name))
            Assert.True(Directory.Exists(second & name & "\Jobs"))

            Dim deleted = Domains(S.Ask("ADMIN_DELETEAPPDOMAIN", name, "ADMIN_PROCESSAPPDOMAINLIST"))
            Assert.False(deleted.ContainsKey(name))
            Assert.Contains("SharedDomain", deleted.Keys)
            Assert.DoesNotContain(RolesOf("administrator"), Function(r) r.EndsWith("@" & name))
        Finally
            Directory.Delete(first, True)
            Directory.Delete(second, True)
        End Try
    End Sub

    <Fact>
    Public Sub UsersAreAddedCopiedChangedAndDeletedAndJoinAndLeaveRoles()
        Dim ann As String = "ann" & Guid.NewGuid.ToString("N").Substring(0, 8), bob As String = "bob" & Guid.NewGuid.ToString("N").Substring(0, 8)
        AskOK("ADMIN_ADDUSERS", "PROCESSADDUSERS", ann, "first", "False")
        Assert.True(SignsOn(ann, "first"))
        AskOK("ADMIN_ADDUSERTOROLE", "PROCESSADDUSERTOROLE", ann, "Design", "SharedDomain")
        Assert.Equal({"Design@SharedDomain"}, RolesOf(ann))

        AskOK("ADMIN_ADDUSERSLIKE", "PROCESSADDUSERS", ann, bob, "other")
        Assert.Equal({"Design@SharedDomain"}, RolesOf(bob))
        Assert.True(SignsOn(bob, "other"))

        AskOK("ADMIN_CHANGEPASSWORD", "PROCESSCHANGEPASSWORD", ann, "second")
        Assert.False(SignsOn(ann, "first"))
        Assert.True(SignsOn(ann, "second"))

        Assert.False(UsersAndRoles().Users(ann).IsAdmin)
        AskOK("ADMIN_SETUSERADMINBIT", "PROCESSUSERADMINBIT", ann, "True")
        Assert.True(UsersAndRoles().Users(ann).IsAdmin)

        AskOK("ADMIN_REMOVEUSERFROMROLE", "PROCESSREMOVEUSERFROMROLE", ann, "Design", "SharedDomain")
        Assert.Empty(RolesOf(ann))
        Assert.Equal({"Design@SharedDomain"}, RolesOf(bob))

        AskOK("ADMIN_DELETEUSER", "PROCESSDELETEUSER", ann, Nothing)
        AskOK("ADMIN_DELETEUSER", "PROCESSDELETEUSER", bob, Nothing)
        Assert.False(SignsOn(ann, "second"))
        Assert.Null(UsersAndRoles().Users(bob))
        Assert.Empty(RolesOf(bob))
    End Sub

    ''' <summary>011's server statistics: this machine's processes (one started here, with its id and memory) and system.</summary>
    <Fact>
    Public Sub ServerInfoHoldsThisMachinesProcessesAndSystem()
        Using sleeper As Process = Process.Start("sleep", "60")
            Try
                Dim info = CType(S.Ask("ADMIN_GETSERVERINFO", Nothing, "PROCESSGETSERVERINFO"), CRManagement.CRManagementTools.CRSystemInfoObject)
                Dim mine = info.ProcessInformation.Cast(Of CRManagement.CRManagementTools.CRProcessInfo).Single(Function(p) p.processID = sleeper.Id.ToString)
                Assert.Equal("sleep", mine.processName)
                Assert.Equal(Process.GetCurrentProcess.Id.ToString, mine.processParentID)
                Dim rss As String = File.ReadAllLines("/proc/" & sleeper.Id & "/status").Single(Function(l) l.StartsWith("VmRSS:"))
                Assert.Equal(rss.Split({" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)(1), mine.processBytes.ToString)     ' KB
                Assert.Contains("Computer Name: " & Environment.MachineName & Environment.NewLine, info.SystemInformation)
                Assert.Equal(Environment.MachineName.ToUpper, info.DNSName)
            Finally
                sleeper.Kill()
            End Try
        End Using
    End Sub
End Class
