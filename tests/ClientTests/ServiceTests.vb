Imports System.IO
Imports Xunit

''' <summary>
''' The CR server as the service 032, started under mono-service from its own build folder as the README says, on a free
''' loopback port written to BlueSkyConfig.xml beside it; stopped on its lock's signal when the tests are done.
''' </summary>
Public Class ServiceProcess
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly Dir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "032_CRService", "src", "bin", "Debug", "net48")) & "/"
    Private ReadOnly m_Lock As String = Path.Combine(Path.GetTempPath(), "CRService" & Guid.NewGuid.ToString("N") & ".lock")

    Public Sub New()
        Port = ServerProcess.FreePort()
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.Cleanup()
        ini.ConfigFilePath = Dir & "BlueSkyConfig.xml"
        ini.ConfigSettings.DefaultPort = Port.ToString
        ini.ConfigSettings.CacheDirectory = Dir & "Cache\"
        ini.WriteConfigFile()
        ini.Cleanup()
        Dim start As New ProcessStartInfo("mono-service", "-l:" & m_Lock & " -d:" & Dir & " CRService.exe") With {.UseShellExecute = False}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(start).WaitForExit()
        ServerProcess.WaitForListener(Port, 90)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If File.Exists(m_Lock) Then Process.Start("kill", File.ReadAllText(m_Lock).Trim).WaitForExit()
    End Sub
End Class

<CollectionDefinition("service")>
Public Class ServiceCollection
    Implements ICollectionFixture(Of ServiceProcess)
End Class

' Job control in 011 against the CR server run as the service 032 (an enterprise server): its job list, and scheduling and
' versions, which the personal server refuses.
<Collection("service")>
Public Class ServiceTests
    Private ReadOnly S As ServiceProcess

    Public Sub New(ByVal Service As ServiceProcess)
        S = Service
    End Sub

    Private Shared Function NewName(ByVal kind As String) As String
        Return kind & Now.ToString("HHmmssfff")
    End Function

    <Fact>
    Public Sub JobBuiltOnTheService_IsListedWhenJobControlIsOpenedAtTheNextStart()
        Dim name As String = NewName("List")
        Dim p As New Program
        Try
            p.BuildJob(S.Port, name, "true")
        Finally
            p.Stop()
        End Try
        p = New Program
        Try
            p.SignOnTo(S.Port, "administrator", "manager")
            p.Start()
            Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
            p.Click("VIEW_JOBCONTROL")
            Dim jc As CRClient.JobControlForm = p.Main.MdiChildren.OfType(Of CRClient.JobControlForm).Single
            Dim domains As ComboBox = Program.Ctl(Of ComboBox)(jc, "cboAppDomains")
            Assert.True(Program.PumpUntil(Function() domains.Items.Contains("SharedDomain")))
            domains.SelectedIndex = domains.FindStringExact("SharedDomain")
            Assert.True(Program.PumpUntil(Function() Program.Row(jc, name) IsNot Nothing, 30))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub JobIsScheduledOnTheService_ShownAgain_AndUnscheduled()
        Dim name As String = NewName("Sched")
        Dim schedules As String = S.Dir & "SharedDomain/CRScheduler.xml"
        Dim p As New Program
        Dim ready As Func(Of Form, Boolean) = Function(f) f.Cursor Is Cursors.Default
        Dim days As Func(Of Form, CheckedListBox) = Function(f) Program.Ctl(Of CheckedListBox)(f, "lstWeekDays")
        Dim shown As String = ""
        p.Answer("Scheduler", ready, Sub(f)
                                         days(f).SetItemChecked(days(f).Items.IndexOf("Mon"), True)
                                         days(f).SetItemChecked(days(f).Items.IndexOf("Fri"), True)
                                         Program.Ctl(Of Button)(f, "btnOK").PerformClick()
                                     End Sub)
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "true")
            Program.Ctl(Of Button)(jc, "btnScheduler").PerformClick()
            Assert.Contains(p.Messages, Function(m) m.Contains("Job has been submitted to the scheduler"))
            Assert.Contains("<JobName>" & name & "</JobName>", File.ReadAllText(schedules))
            p.Answer("Scheduler", ready, Sub(f)
                                             shown = String.Join(",", days(f).CheckedItems.Cast(Of String))
                                             Program.Ctl(Of Button)(f, "btnUnschedule").PerformClick()
                                         End Sub)
            Program.Ctl(Of Button)(jc, "btnScheduler").PerformClick()
            Assert.Equal("Mon,Fri", shown)
            Assert.Contains(p.Messages, Function(m) m.Contains("Job has been unscheduled"))
            Assert.DoesNotContain("<JobName>" & name & "</JobName>", File.ReadAllText(schedules))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub JobVersionIsMadeOnTheService_AndTheDesignRolledBackToIt()
        Dim name As String = NewName("Ver")
        Dim p As New Program With {.Confirm = True}
        Dim design As String = S.Dir & "SharedDomain/Jobs/" & name & ".xml"
        Dim made As String = ""
        ' Answered once the list of versions has come (the dialog asks for it on a timer, through a hidden wait form).
        Dim listed As Func(Of Form, Boolean) = Function(f) Not CType(f.GetType().GetProperty("Timer1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Timer).Enabled AndAlso
                                                   Not Application.OpenForms.Cast(Of Form).Any(Function(w) w.GetType().Name = "CRSendAndWaitForm")
        p.Answer("VersionManager", listed, Sub(f)
                                       Program.Ctl(Of Button)(f, "btnSnapshotJob").PerformClick()
                                       made = File.ReadAllText(design)
                                       File.WriteAllText(design, "changed")
                                       Program.Ctl(Of Button)(f, "btnRollback").PerformClick()
                                       f.Close()
                                   End Sub)
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "true")
            p.Main.MdiChildren.OfType(Of CRClient.XFormDoc).Single.Close()
            CType(jc.GetType().GetProperty("mnuVersionManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(jc), MenuItem).PerformClick()
            Assert.Contains(p.Messages, Function(m) m.Contains("New version created!"))
            Assert.Contains(p.Messages, Function(m) m.Contains("has been completed!"))
            Assert.Contains(name, made)
            Assert.Equal(made, File.ReadAllText(design))
        Finally
            p.Stop()
        End Try
    End Sub
End Class
