Imports BeldeTia.LorsaBex
Imports Xunit

''' <summary>Handshake and sign-on through 022 against the server started from 020's window.</summary>
<Collection("server")>
Public Class SignOnTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    <Fact>
    Public Sub SeededAdministratorSignsOnAndAWrongPasswordIsRefused()
        Dim client As VISServer = S.Connect()
        Assert.True(client.IsConnected)
        Assert.Contains("SharedDomain", client.GetAppDomains().Cast(Of ApplicationDomain).Select(Function(d) d.ApplicationDomainName))
        Assert.Equal("OK", client.PingTest(False, 10))
        client.Close()

        Dim other As New VISServer
        Assert.Equal(VISServer.ConnectionInfo.InvalidUserPassword, other.Connect("127.0.0.1", S.Port.ToString, "administrator", "wrong"))
        Assert.False(other.IsConnected)
    End Sub

    <Fact>
    Public Sub ConnectionDataCarriesTheBuilderAndWatermarkLocationsOfTheSettings()
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.Cleanup()
        Dim hello As PelreTo.PririRia.CRProcessCommand = Nothing
        Dim conn As PelreTo.PririRia.SmartConnection = S.Open(New Concurrent.BlockingCollection(Of PelreTo.PririRia.CRProcessCommand), hello)
        Try
            Dim info As CRAdmin.CRAdmin.CRConnObject = CType(hello.ObjectToProcess, CRAdmin.CRAdmin.CRConnObject)
            Assert.Equal(ini.ConfigSettings.DBBuilderLocation, info.DBBuilderLocation)
            Assert.Equal(ini.ConfigSettings.DBWatermarkLocation, info.DBWatermarkLocation)
        Finally
            conn.Disconnect()
        End Try
    End Sub
End Class
