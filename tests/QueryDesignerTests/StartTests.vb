Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports ForecastAppConfig = QueryDesigner.ForecastAppConfig
Imports SignOnForm = QueryDesigner.SignOnForm
Imports Xunit

''' <summary>039's start: the sign-on form in front of the main window, against the web-service stand-in.</summary>
Public Class StartTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    Private Shared Function Field(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub SignOn(ByVal f As Form, ByVal server As String, ByVal password As String)
        Field(f, "txtServer").Text = server
        Field(f, "txtUserName").Text = "admin"
        Field(f, "txtPassword").Text = password
        CType(Field(f, "btnOK"), Button).PerformClick()
    End Sub

    ''' <summary>A wrong password and a server that does not answer are told on the form and sign no one on; admin
    ''' signs on at the address made from the server name, with the user's id and the service's separator, and the
    ''' server is kept for the next start.</summary>
    <Fact>
    Public Sub SignOnTellsFailuresOnTheFormAndSignsTheUserOn()
        Dim server As String = New Uri(S.Url).Authority
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim closedServer As String = "127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()

        Using f As New SignOnForm
            f.Show()
            SignOn(f, server, "wrong")
            Assert.Equal("Invalid user name / password combination", Field(f, "lblError").Text)
            Assert.Null(f.SignOn)

            SignOn(f, closedServer, "admin")
            Assert.NotEqual("", Field(f, "lblError").Text)
            Assert.Null(f.SignOn)

            SignOn(f, server, "admin")
            Assert.Equal("", Field(f, "lblError").Text)
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(S.Url, f.SignOn.WebServiceURL)
            Assert.Equal(S.AdminId, f.SignOn.UserId)
            Assert.Equal(S.Sep, f.SignOn.AppSeparator)
        End Using
        Assert.Equal(server, New ForecastAppConfig().ConfigSettings.LastServer)
    End Sub

End Class
