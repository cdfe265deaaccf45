Imports System.IO
Imports Xunit

' 031's CRConfig.xml and 009's BlueSkyConfig.xml: read, change, write back, read again.
Public Class ConfigFileTests

    <Fact>
    Public Sub CRConfigFile_WritesChangedSettingsAndReadsThemBack()
        Dim path As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CRConfig.xml")
        If File.Exists(path) Then File.Delete(path)

        Dim cfg As New CRAppConfig.CR.CRConfigFile()
        Assert.Equal("7570", cfg.ConfigSettings.DefaultPort)
        Assert.False(File.Exists(path))
        cfg.ConfigSettings.LastUser = "alice"
        cfg.ConfigSettings.ServerTimeout = 42
        Assert.True(cfg.WriteConfigFile())
        cfg.Cleanup()

        Dim again As New CRAppConfig.CR.CRConfigFile()
        Assert.Equal("alice", again.ConfigSettings.LastUser)
        Assert.Equal(42, again.ConfigSettings.ServerTimeout)
        again.Cleanup()
    End Sub

    <Fact>
    Public Sub CRServerInitFile_CreatesDefaultsOnFirstUseAndKeepsChanges()
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BlueSkyConfig_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim init As New CRServerInit.CR.CRServerInitFile()
        init.ConfigFilePath = path
        Assert.True(File.Exists(path))
        Assert.Equal("7570", init.ConfigSettings.DefaultPort)
        init.ConfigSettings.DefaultPort = "7600"
        init.ConfigSettings.NumberOfConcurrentRunningReports = 3
        Assert.True(init.WriteConfigFile())
        init.Cleanup()

        Dim again As New CRServerInit.CR.CRServerInitFile()
        again.ConfigFilePath = path
        Assert.Equal("7600", again.ConfigSettings.DefaultPort)
        Assert.Equal(3, again.ConfigSettings.NumberOfConcurrentRunningReports)
        again.Cleanup()
        File.Delete(path)
    End Sub

End Class
