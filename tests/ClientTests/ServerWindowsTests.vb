Imports Xunit

' 011's windows on the server's and the client's state, from its start: the statistics report
' of today's runs (and its CSV export), the backup report, search jobs (and their Excel
' export), the start page's recent jobs, and the licence shown from Help, About.
<Collection("server")>
Public Class ServerWindowsTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    <Fact>
    Public Sub StatisticsReport_FromTheStartPage_ShowsTodaysRunOnTheTimeline()
        Dim name As String = "Report" & Now.ToString("HHmmssfff")
        Dim p As New Program
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "true")
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Finished", 60))
            Program.Raise(Program.Ctl(Of LinkLabel)(p.Main.MdiChildren.OfType(Of CRClient.HelperWindow).Single, "LinkLabel3"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            Dim rpt As CRClient.StatisticsReport = p.Main.MdiChildren.OfType(Of CRClient.StatisticsReport).Single
            Dim storage As DevExpress.XtraScheduler.SchedulerStorage = CType(rpt.GetType().GetProperty("SchedulerStorage1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(rpt), DevExpress.XtraScheduler.SchedulerStorage)
            Dim ids As IEnumerable(Of String) = storage.Resources.Select(Function(r) CStr(r.GetType().GetField("Id", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(r)))
            Assert.Contains(ids, Function(i) i.EndsWith(name))
            ' the runs exported to a CSV file picked in the save dialog
            Dim csv As String = IO.Path.Combine(IO.Path.GetTempPath(), name & ".csv")
            p.Answer("DialogForm", Sub(f) Program.SaveFileAs(f, csv))
            Program.Raise(Program.Ctl(Of LinkLabel)(rpt, "llPrintTimeline"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            Assert.Contains(IO.File.ReadAllLines(csv), Function(l) l.StartsWith(name & ",") AndAlso l.Contains(",Finished,Sequence,"))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BackupReport_NamesTheServersFolderAndEachDomainsFolder()
        Dim p As New Program
        Dim report As String = Nothing
        p.SignOnTo(S.Port, "administrator", "manager")
        p.Answer("WhatToBackupForm", Sub(f)
                                         report = Program.Ctl(Of TextBox)(f, "txtWhatToBackup").Text
                                         f.Close()
                                     End Sub)
        p.Start()
        Try
            Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
            p.Click("SERVER_BACKUPREPORT")
            Dim server As String = Program.[Global](Of String)("CurrentServerPath")
            Assert.Contains("SERVER PATH: " & vbCrLf & server & vbCrLf, report)
            For Each d As CRAdmin.CRAdmin.CRApplicationDomain In Program.[Global](Of CRAdmin.CRAdmin.CRApplicationDomain())("AppDomains")
                Assert.Contains(d.m_ApplicationDomainName & ": " & d.m_FilePath & d.m_ApplicationDomainName & vbCrLf, report)
            Next
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SearchJobs_FindsASavedDesignByItsText()
        Dim name As String = "Search" & Now.ToString("HHmmssfff")
        Dim word As String = "word" & Guid.NewGuid.ToString("N")
        Dim p As New Program
        Try
            p.Design(S.Port, name, "echo " & word)
            p.Click("FILE_SAVE")
            p.Click("SERVER_SEARCHJOBS")
            Dim sj As CRClient.SearchJobs = p.Main.MdiChildren.OfType(Of CRClient.SearchJobs).Single
            Program.Ctl(Of TextBox)(sj, "txtSearchText").Text = word
            Program.Ctl(Of RadioButton)(sj, "rdoContains").Checked = True
            Program.Raise(Program.Ctl(Of LinkLabel)(sj, "llSearch"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            Dim found As DataTable = CType(Program.Ctl(Of Control)(sj, "SearchGrid").GetType().GetProperty("DataSource").GetValue(Program.Ctl(Of Control)(sj, "SearchGrid")), DataTable)
            Assert.Contains(found.Rows.Cast(Of DataRow), Function(r) CStr(r("JobName")) = name)
            ' the results exported to an Excel file picked in the save dialog
            Dim xls As String = IO.Path.Combine(IO.Path.GetTempPath(), name & ".xls")
            p.Answer("DialogForm", Sub(f) Program.SaveFileAs(f, xls))
            Program.Raise(Program.Ctl(Of LinkLabel)(sj, "llExportToExcel"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            Using book As New NPOI.HSSF.UserModel.HSSFWorkbook(IO.File.OpenRead(xls))
                Dim sheet As NPOI.SS.UserModel.ISheet = book.GetSheetAt(0)
                Assert.Contains(Enumerable.Range(1, sheet.LastRowNum).SelectMany(Function(r) sheet.GetRow(r).Cells), Function(c) c.ToString = name)
            End Using
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub StartPage_ListsTheSavedDesign_AndOpensIt()
        Dim name As String = "Recent" & Now.ToString("HHmmssfff")
        Dim p As New Program
        Try
            p.Design(S.Port, name, "true")
            p.Click("FILE_SAVE")
            p.Click("FILE_CLOSE")
            Dim tree As TreeView = Program.Ctl(Of TreeView)(p.Main.MdiChildren.OfType(Of CRClient.HelperWindow).Single, "HelperTree")
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            Assert.Equal(name, tree.SelectedNode.Text)
            Program.Raise(tree, "OnDoubleClick", EventArgs.Empty)
            Dim doc As CRClient.XFormDoc = p.Main.MdiChildren.OfType(Of CRClient.XFormDoc).Single
            Assert.Equal(name, doc.Text)
            Assert.Equal("-c ""true""", CType(doc.XDoc.CRObjectArray(0), XDoc.CRDocument.ExecCRObjectIcon).CommandLineArguments)
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ViewLicence_ShowsTheTrialsSerialAndEnd()
        Dim p As New Program
        Dim info As String = Nothing
        p.SignOnTo(S.Port, "administrator", "manager")
        p.Start()
        Try
            Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
            p.Answer("Splash", Sub(f)
                                   Program.Ctl(Of Button)(f, "btnViewLicense").PerformClick()
                                   f.Close()
                               End Sub)
            p.Answer("ViewLicense", Function(f) Program.Ctl(Of Label)(f, "lblInfo").Text.Contains("Serial"),
                     Sub(f)
                         info = Program.Ctl(Of Label)(f, "lblInfo").Text
                         f.Close()
                     End Sub)
            p.Click("HELP_ABOUT")
            Dim lic As New SmartX.VelleRio.RSIUserInfo
            Assert.True(lic.ReadFile())
            Assert.Contains("Serial Number: 5028-0131-9456-4788-7445", info)
            Assert.Contains("Activated: No", info)
            Assert.Contains("Software will work until: " & lic.KillDate, info)
        Finally
            p.Stop()
        End Try
    End Sub
End Class
