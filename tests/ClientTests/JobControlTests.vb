Imports System.IO
Imports Xunit

' Job control in 011 against the CR server, on jobs designed and built from the client: run and stop (the server
' stops a sequence job's running step), the log of the run in the grouped log viewer, the monitor of a running
' ETL job (its own connection), compile, documentation, delete.
<Collection("server")>
Public Class JobControlTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    ''' <summary>An entry of job control's context menus.</summary>
    Private Shared Function Menu(ByVal jc As CRClient.JobControlForm, ByVal name As String) As MenuItem
        Return CType(jc.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(jc), MenuItem)
    End Function

    Private Shared Function NewName(ByVal kind As String) As String
        Return kind & Now.ToString("HHmmssfff")
    End Function

    <Fact>
    Public Sub RunningJob_IsStopped_AndTheLogShowsTheRun()
        Dim name As String = NewName("Stop")
        Dim marker As String = Path.Combine(Path.GetTempPath(), name & ".txt")
        Dim p As New Program With {.Confirm = True}
        Dim shown As New List(Of String)
        p.Answer("GroupedLogViewer", Function(f) Program.Ctl(Of DataGridView)(f, "LogList").RowCount > 0,
                 Sub(f)
                     For Each r As DataGridViewRow In Program.Ctl(Of DataGridView)(f, "LogList").Rows
                         For Each c As DataGridViewCell In r.Cells
                             shown.Add(Convert.ToString(c.Value))
                         Next
                     Next
                     f.Close()
                 End Sub)
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "echo started > " & marker & "; sleep 60; echo done >> " & marker)
            Program.Ctl(Of NumericUpDown)(jc, "ctlRefreshEvery").Value = 5     ' its shortest refresh
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Running" AndAlso File.Exists(marker), 60))
            Program.Ctl(Of Button)(jc, "btnStop").PerformClick()               ' while its one step runs
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Stopped", 10))
            Assert.Equal("started", File.ReadAllText(marker).Trim())
            Program.Ctl(Of Button)(jc, "btnLogs").PerformClick()
            Program.PumpUntil(Function() shown.Count > 0, 30)
            Assert.Contains(shown, Function(t) t.Contains("Job " & name & " started"))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Job_IsCompiledFromJobControl_AndItsOpenDesignShowsTheCompileDate()
        Dim name As String = NewName("Compile")
        Dim p As New Program With {.Confirm = True}
        p.Answer("SelectCompilerErrorsByJob", Sub(f) f.Close())
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "true")     ' job control lists the jobs built
            Dim doc As CRClient.XFormDoc = p.Main.MdiChildren.OfType(Of CRClient.XFormDoc).Single
            doc.LastCompileDate = ""
            Menu(jc, "mnuCompileJobs").PerformClick()
            Assert.Contains(p.Messages, Function(m) m.Contains("Compilation successful!"))
            Assert.NotEqual("", doc.LastCompileDate)
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub JobDocumentation_IsBuiltOnTheServer_AndSaved()
        Dim name As String = NewName("Doc")
        Dim saved As String = Path.Combine(Path.GetTempPath(), name & ".html")
        Dim p As New Program With {.Confirm = True}
        p.Answer("DialogForm", Sub(f) Program.SaveFileAs(f, saved))
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "echo documented")
            Menu(jc, "mnuDocumentSelectedJobs").PerformClick()
            Assert.Contains(name, File.ReadAllText(saved))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Job_IsDeleted_FromTheListAndTheServer()
        Dim name As String = NewName("Delete")
        Dim p As New Program With {.Confirm = True}
        Dim domain As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SharedDomain")
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "true")
            Assert.NotEmpty(Directory.GetFiles(domain, name & ".*", SearchOption.AllDirectories))
            Menu(jc, "mnuDeleteJob").PerformClick()      ' the list's context menu (its button is hidden)
            Assert.True(Program.PumpUntil(Function() Program.Row(jc, name) Is Nothing, 30))
            Assert.Empty(Directory.GetFiles(domain, name & ".*", SearchOption.AllDirectories))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub RunningEtlJob_IsMonitoredStepByStep()
        Dim name As String = NewName("Monitor")
        Dim p As New Program
        p.Answer("CompilerValidation", Function(f) Program.FindButton(f, "Run") IsNot Nothing, Sub(f) Program.FindButton(f, "Run").PerformClick())
        Try
            Dim doc As CRClient.XFormDoc = p.Design(S.Port, name, "sleep 10")
            doc.XDoc.JobType = XDoc.CRDocument.XDocument.JobTypes.ETL
            p.Click("BUILD_EXECUTABLE")
            Dim jc As CRClient.JobControlForm = p.Main.MdiChildren.OfType(Of CRClient.JobControlForm).Single
            Assert.True(Program.PumpUntil(Function() Program.Row(jc, name) IsNot Nothing))
            Program.Row(jc, name).Selected = True
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Running", 60))
            Program.Ctl(Of Button)(jc, "btnMonitor").PerformClick()
            Dim monitor As CRClient.JobMonitorForm = Application.OpenForms.OfType(Of CRClient.JobMonitorForm).Single
            Dim steps As ListView = Program.Ctl(Of ListView)(monitor, "JobsList")
            Assert.True(Program.PumpUntil(Function() steps.Items.Count > 0, 30))
            Assert.Contains(steps.Items.Cast(Of ListViewItem), Function(i) i.Text = "EXEC 1")
            monitor.Close()
        Finally
            p.Stop()
        End Try
    End Sub
    <Fact>
    Public Sub AppDomainPicked_ItsJobsFoldersAreBrowsed()
        Dim name As String = NewName("Folder")
        Directory.CreateDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SharedDomain", "Jobs", name, "Inner"))
        Dim p As New Program
        Try
            p.SignOnTo(S.Port, "administrator", "manager")
            p.Start()
            Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
            p.Click("VIEW_JOBCONTROL")
            Dim jc As CRClient.JobControlForm = p.Main.MdiChildren.OfType(Of CRClient.JobControlForm).Single
            Dim domains As ComboBox = Program.Ctl(Of ComboBox)(jc, "cboAppDomains")
            Assert.True(Program.PumpUntil(Function() domains.Items.Contains("SharedDomain")))
            domains.SelectedIndex = domains.FindStringExact("SharedDomain")
            Dim tree As TreeView = Program.Ctl(Of TreeView)(jc, "JobsTree")
            Dim folder As Func(Of TreeNode) = Function() tree.Nodes(0).Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = name)
            Assert.True(Program.PumpUntil(Function() tree.Nodes.Count > 0 AndAlso folder() IsNot Nothing, 30))
            folder().Expand()                                                  ' its folders are asked of the server
            Assert.True(Program.PumpUntil(Function() folder().Nodes.Cast(Of TreeNode).Any(Function(n) n.Text = "Inner"), 30))
            Assert.Equal("Jobs\" & name, tree.SelectedNode.FullPath)
        Finally
            p.Stop()
        End Try
    End Sub
End Class
