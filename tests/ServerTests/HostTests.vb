Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports BeldeTia.LorsaBex
Imports Xunit

''' <summary>The server's hosts: 020's window and tray menu, its settings, and 032 under mono-service.</summary>
<Collection("server")>
Public Class HostTests
    Private ReadOnly S As ServerFixture
    Private ReadOnly m_Messages As New List(Of String)
    Private WithEvents m_Closer As New Timer With {.Interval = 100}

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    ''' <summary>Closes each message box the window opens and keeps its text.</summary>
    Private Sub m_Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Closer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = f.Text
                For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                    If fi.FieldType Is GetType(String) Then text &= "|" & CStr(fi.GetValue(f))
                Next
                m_Messages.Add(text)
                f.Close()
                Exit For
            End If
        Next
    End Sub

    Private Function Answers() As Boolean
        Dim c As New VISServer
        Dim ok As Boolean = c.Connect("127.0.0.1", S.Port.ToString, "administrator", "manager") = VISServer.ConnectionInfo.OK
        c.Close()
        Return ok
    End Function

    ''' <summary>In btnDir's folder dialog, walks from My Computer's disk (the root folder) down to Folder and clicks OK.</summary>
    Private Sub PickInFolderDialog(ByVal Folder As String)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Browse For Folder")
                               If dlg Is Nothing Then Return
                               t.Stop()
                               Dim tree = dlg.Controls.OfType(Of TreeView).Single
                               Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "My Computer")
                               node.Expand()
                               node = node.Nodes(0)
                               For Each part As String In Folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                                   node.Expand()
                                   node = node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = part)
                               Next
                               tree.SelectedNode = node
                               dlg.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub WindowAndTrayMenuStartAndStopTheServer()
        Dim tray As MenuItem = S.Field(Of MenuItem)("mnuStartStop")
        Try
            Assert.Equal("Stop Personal Server", tray.Text)
            S.Click("lblStop")
            Assert.Equal("Start Personal Server", tray.Text)
            Assert.False(Answers())
            tray.PerformClick()
            Assert.Equal("Stop Personal Server", tray.Text)
            Assert.True(Answers())
            tray.PerformClick()
            Assert.Equal("Start Personal Server", tray.Text)
            Assert.False(Answers())
        Finally
            S.Click("lblRun")
        End Try
        Assert.True(Answers())
    End Sub

    <Fact>
    Public Sub AStartOnABusyPortLeavesTheServerStoppedAndALaterStartListens()
        Dim tray As MenuItem = S.Field(Of MenuItem)("mnuStartStop")
        Dim port As TextBox = S.Field(Of TextBox)("txtPort")
        Dim busy As New TcpListener(IPAddress.Any, ServerFixture.FreePort())
        busy.Start()
        m_Closer.Start()
        Try
            S.Click("lblStop")
            port.Text = CType(busy.LocalEndpoint, IPEndPoint).Port.ToString
            tray.PerformClick()
            Assert.Equal(1, m_Messages.Count)
            Assert.Equal("Start Personal Server", tray.Text)
            port.Text = S.Port.ToString
            S.Click("lblRun")
            Assert.Equal("Stop Personal Server", tray.Text)
            Assert.True(Answers())
        Finally
            m_Closer.Stop()
            busy.Stop()
            port.Text = S.Port.ToString
            S.Click("lblRun")
        End Try
    End Sub

    ''' <summary>The cache path is picked with btnDir ("..." beside it); a port or timeout out of range is refused.</summary>
    <Fact>
    Public Sub SettingsAreSavedAndAPortOrTimeoutOutOfRangeIsRefused()
        Dim port As TextBox = S.Field(Of TextBox)("txtPort"), timeout As TextBox = S.Field(Of TextBox)("txtServerTimeout")
        Dim cachePath As TextBox = S.Field(Of TextBox)("txtCachePath")
        Dim before As String = File.ReadAllText(Path.Combine(S.Base, "BlueSkyConfig.xml"))
        Dim oldCache As String = cachePath.Text, oldTimeout As String = timeout.Text
        Dim cache As String = Path.Combine(Path.GetTempPath(), "srvcache" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(cache)
        m_Closer.Start()
        Try
            port.Text = "65536"
            S.Click("btnSave")
            port.Text = S.Port.ToString
            timeout.Text = "29"
            S.Click("btnSave")
            Assert.Equal(before, File.ReadAllText(Path.Combine(S.Base, "BlueSkyConfig.xml")))
            Assert.Equal(2, m_Messages.Count)
            Assert.Contains("Port must be between 1025 and 65535", m_Messages(0))
            Assert.Contains("cannot be less than 30 seconds", m_Messages(1))
            Assert.Equal("30", timeout.Text)

            PickInFolderDialog(cache)
            S.Click("btnDir")
            Assert.Equal(cache, cachePath.Text)
            timeout.Text = "45"
            S.Click("btnSave")
            Assert.Equal(2, m_Messages.Count)
            Dim ini As New CRServerInit.CR.CRServerInitFile
            ini.Cleanup()
            Assert.Equal(cache & "\", ini.ConfigSettings.CacheDirectory)
            Assert.Equal(45, ini.ConfigSettings.ServerTimeout)
            Assert.Equal(S.Port.ToString, ini.ConfigSettings.DefaultPort)
        Finally
            m_Closer.Stop()
            cachePath.Text = oldCache
            timeout.Text = oldTimeout
            S.Click("btnSave")
            Directory.Delete(cache)
        End Try
    End Sub

    ''' <summary>
    ''' 032 started as the README says, from its own build folder, on a free port above 65335 (the service refused those
    ''' before, though its control panel saves them); it answers a sign-on through 022 and stops on the lock's signal.
    ''' </summary>
    <Fact>
    Public Sub ServiceStartsUnderMonoServiceAnswersAndStops()
        Dim dir As String = Path.GetFullPath(Path.Combine(S.Base, "..", "..", "..", "..", "..", "032_CRService", "src", "bin", "Debug", "net48")) & "/"
        Dim port As Integer = 65535
        Do
            Try
                Dim probe As New TcpListener(IPAddress.Any, port)
                probe.Start()
                probe.Stop()
                Exit Do
            Catch ex As SocketException
                port -= 1
            End Try
        Loop
        Assert.True(port > 65335)
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.Cleanup()
        ini.ConfigFilePath = dir & "BlueSkyConfig.xml"
        ini.ConfigSettings.DefaultPort = port.ToString
        ini.ConfigSettings.CacheDirectory = dir & "Cache\"
        ini.ConfigSettings.ReportCacheDirectory = dir & "ReportCache\"
        ini.ConfigSettings.ScheduledOlapReportsPath = dir & "ScheduledOlapReports\"
        ini.WriteConfigFile()
        ini.Cleanup()

        Dim lock As String = Path.Combine(Path.GetTempPath(), "CRService" & Guid.NewGuid.ToString("N") & ".lock")
        Dim start As New ProcessStartInfo("mono-service", "-l:" & lock & " -d:" & dir & " CRService.exe") With {.UseShellExecute = False}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(start).WaitForExit()
        Try
            Dim c As New VISServer
            Dim info As VISServer.ConnectionInfo = VISServer.ConnectionInfo.ServerDownOrBad
            For i As Integer = 1 To 90
                info = c.Connect("127.0.0.1", port.ToString, "administrator", "manager")
                If info = VISServer.ConnectionInfo.OK Then Exit For
                Threading.Thread.Sleep(1000)
            Next
            Assert.Equal(VISServer.ConnectionInfo.OK, info)
            Assert.Equal("OK", c.PingTest(False, 10))
            Assert.StartsWith(dir.TrimEnd("/"c) & "\", c.GetZENTAVIOServerPath())
            c.Close()
        Finally
            Dim pid As Integer = CInt(File.ReadAllText(lock).Trim)
            Process.Start("kill", pid.ToString).WaitForExit()
            Dim waited As Integer = 0
            While Directory.Exists("/proc/" & pid) AndAlso waited < 300
                Threading.Thread.Sleep(100)
                waited += 1
            End While
            Assert.False(Directory.Exists("/proc/" & pid))
        End Try
        Assert.Equal(VISServer.ConnectionInfo.ServerDownOrBad, New VISServer().Connect("127.0.0.1", port.ToString, "administrator", "manager"))
    End Sub
End Class
