Imports System.IO
Imports Xunit

' Server Statistics from 011's start (the Server menu) against the CR server: the server's processes, read through 024's
' WMI queries on this machine, and its system; the client's own system beside them.
<Collection("server")>
Public Class ServerStatisticsTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    <Fact>
    Public Sub ServerStatistics_ShowsAProcessStartedHere_WithItsIdAndMemory_AndTheSystem()
        Dim sleeper As Process = Process.Start("sleep", "120")
        Dim p As New Program
        Try
            p.SignOnTo(S.Port, "administrator", "manager")
            p.Start()
            Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
            p.Click("SERVER_SERVERSTATISTICS")
            Dim stats As CRClient.ServerStatistics = p.Main.MdiChildren.OfType(Of CRClient.ServerStatistics).Single
            Dim row As Func(Of ListViewItem) = Function() Program.Ctl(Of ListView)(stats, "lvProcesses").Items.Cast(Of ListViewItem).
                                                   FirstOrDefault(Function(i) i.SubItems(1).Text = sleeper.Id.ToString)
            Assert.True(Program.PumpUntil(Function() row() IsNot Nothing AndAlso Program.Ctl(Of TextBox)(stats, "txtClientInfo").Text <> ""))
            Assert.Equal("sleep", row().Text)
            Dim rss As String = File.ReadAllLines("/proc/" & sleeper.Id & "/status").Single(Function(l) l.StartsWith("VmRSS:"))
            Assert.Equal(Format(CLng(rss.Split({" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)(1)), "###,##0") & " k", row().SubItems(3).Text)
            Assert.Equal(Environment.MachineName.ToUpper, Program.Ctl(Of Label)(stats, "lblServerDNSName").Text)
            Assert.Contains("Computer Name: " & Environment.MachineName, Program.Ctl(Of TextBox)(stats, "txtServerInfo").Text)
            Assert.Contains("Computer Name: " & Environment.MachineName, Program.Ctl(Of TextBox)(stats, "txtClientInfo").Text)
            Dim memTotal As String = File.ReadAllLines("/proc/meminfo").Single(Function(l) l.StartsWith("MemTotal:")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)
            Assert.Contains("Total Physical Memory: " & Format(CLng(memTotal), "###,##0") & "K", Program.Ctl(Of TextBox)(stats, "txtServerInfo").Text)
            Assert.Contains("Total Physical Memory: " & Format(CLng(memTotal), "###,##0") & "K", Program.Ctl(Of TextBox)(stats, "txtClientInfo").Text)
        Finally
            p.Stop()
            sleeper.Kill()
        End Try
    End Sub
End Class
