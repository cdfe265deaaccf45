Imports Xunit

' Sign-on from 011's start to the CR server (020's window): the seeded administrator's good password signs on and
' the client keeps what the server's connection information carries; a wrong password is refused and asked again.
<Collection("server")>
Public Class SignOnTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    <Fact>
    Public Sub GoodPasswordSignsOn_WrongPasswordIsRefusedAndAskedAgain()
        Dim p As New Program
        Dim tries As Integer
        p.SignOnTo(S.Port, "administrator", "manager")
        p.Answer("SignOn", Sub(f)
                               tries += 1
                               Program.SignOn(f, S.Port, "administrator", If(tries = 1, "wrong", "manager"))
                           End Sub)
        p.Start()
        Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection") OrElse p.Main.IsDisposed)
        Try
            Assert.Equal(2, tries)
            Assert.Contains(p.Messages, Function(m) m.Contains("User name or password is invalid"))
            Assert.Equal("administrator", Program.[Global](Of String)("CurrentUsername"))
            Assert.Contains(Program.[Global](Of CRAdmin.CRAdmin.CRApplicationDomain())("AppDomains"), Function(d) d.m_ApplicationDomainName = "SharedDomain")
            Assert.True(Program.[Global](Of Boolean)("IsUserAdmin"))
        Finally
            p.Stop()
        End Try
    End Sub
End Class
