Imports System.IO
Imports Xunit

' Administration from 011's start (Admin, opened from the View menu) against the CR server: an application domain added
' in a server folder, a user created in user management, a function saved in the code store, the start window option.
<Collection("server")>
Public Class AdminTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    ''' <summary>Signs on as the administrator and opens Admin from the View menu.</summary>
    Private Function OpenAdmin(ByVal p As Program) As CRClient.Admin
        p.SignOnTo(S.Port, "administrator", "manager")
        p.Start()
        Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
        p.Click("VIEW_ADMINISTER")
        Return p.Main.MdiChildren.OfType(Of CRClient.Admin).Single
    End Function

    <Fact>
    Public Sub AppDomain_IsAddedInAServerFolder()
        Dim name As String = "Dom" & Now.ToString("HHmmssfff")
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
        Directory.CreateDirectory(folder)
        Dim p As New Program
        Dim listed As New List(Of String)
        p.Answer("CreateAppDom", Function(f) Program.Ctl(Of ListBox)(f, "lstAppDomains").Items.Count > 0,
                 Sub(f)
                     Dim list As ListBox = Program.Ctl(Of ListBox)(f, "lstAppDomains")
                     Program.Ctl(Of Button)(f, "cmdAdd").PerformClick()
                     Program.Ctl(Of TextBox)(f, "txtApplicationDomainName").Text = name
                     Program.Ctl(Of TextBox)(f, "txtServerPath").Text = folder & "\"
                     Program.Ctl(Of Button)(f, "cmdApply").PerformClick()
                     Program.PumpUntil(Function() list.Items.Contains(name) AndAlso Not list.Items.Contains("<New>"), 30)
                     listed.AddRange(list.Items.Cast(Of String))
                     f.Close()
                 End Sub)
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Program.Raise(Program.Ctl(Of Label)(admin, "lblAppDomains"), "OnClick", EventArgs.Empty)
            Assert.Contains(name, listed)
            Dim added As CRAdmin.CRAdmin.CRApplicationDomain = Program.[Global](Of CRAdmin.CRAdmin.CRApplicationDomain())("AppDomains").Single(Function(d) d.m_ApplicationDomainName = name)
            Assert.Equal(folder & "\", added.m_FilePath)
            Assert.Equal("administrator", added.m_UserWhoCreated)
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AppDomain_WithItsNameCleared_IsNotAdded()
        Dim p As New Program
        p.Answer("CreateAppDom", Function(f) Program.Ctl(Of ListBox)(f, "lstAppDomains").Items.Count > 0,
                 Sub(f)
                     Program.Ctl(Of Button)(f, "cmdAdd").PerformClick()
                     Program.Ctl(Of TextBox)(f, "txtApplicationDomainName").Text = ""
                     Program.Ctl(Of Button)(f, "cmdApply").PerformClick()
                     Program.PumpUntil(Function() False, 3)     ' a list reload would come right behind
                     f.Close()
                 End Sub)
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Dim count As Integer = Program.[Global](Of CRAdmin.CRAdmin.CRApplicationDomain())("AppDomains").Length
            Program.Raise(Program.Ctl(Of Label)(admin, "lblAppDomains"), "OnClick", EventArgs.Empty)
            Assert.Contains(p.Messages, Function(m) m.Contains("Application Domain Name must consist of only letters and numbers"))
            Assert.Equal(count, Program.[Global](Of CRAdmin.CRAdmin.CRApplicationDomain())("AppDomains").Length)
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AppDomain_IsAddedMovedAndDeleted_WithNoErrorBox()
        Dim name As String = "Dom" & Now.ToString("HHmmssfff")
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
        Directory.CreateDirectory(folder)
        Dim p As New Program
        Dim server As String = Nothing, moved As String = Nothing
        Dim domain As Func(Of CRAdmin.CRAdmin.CRApplicationDomain) = Function() Program.[Global](Of CRAdmin.CRAdmin.CRApplicationDomain())("AppDomains").FirstOrDefault(Function(d) d.m_ApplicationDomainName = name)
        p.Answer("ServerFileDialog", Sub(f)
                                         Dim tree As TreeView = f.Controls.OfType(Of TreeView).Single
                                         tree.SelectedNode = tree.Nodes(0)     ' the server's own folder
                                         server = tree.SelectedNode.FullPath & "\"
                                         Program.FindButton(f, "OK").PerformClick()
                                     End Sub)
        p.Answer("CreateAppDom", Function(f) Program.Ctl(Of ListBox)(f, "lstAppDomains").Items.Count > 0,
                 Sub(f)
                     Dim list As ListBox = Program.Ctl(Of ListBox)(f, "lstAppDomains")
                     Program.Ctl(Of Button)(f, "cmdAdd").PerformClick()
                     Program.Ctl(Of TextBox)(f, "txtApplicationDomainName").Text = name
                     Program.Ctl(Of TextBox)(f, "txtServerPath").Text = folder & "\"
                     Program.Ctl(Of Button)(f, "cmdApply").PerformClick()
                     Program.PumpUntil(Function() list.Items.Contains(name) AndAlso Not list.Items.Contains("<New>"), 30)
                     p.Confirm = True       ' the warnings of a path change and of a delete answered Yes
                     list.SelectedItem = name
                     Program.Ctl(Of Button)(f, "cmdGetPath").PerformClick()
                     Program.Ctl(Of Button)(f, "cmdApply").PerformClick()
                     Program.PumpUntil(Function() domain() IsNot Nothing AndAlso domain().m_FilePath = server, 30)
                     moved = domain().m_FilePath
                     list.SelectedItem = name
                     Program.Ctl(Of Button)(f, "cmdDelete").PerformClick()
                     Program.PumpUntil(Function() p.Messages.Any(Function(m) m.Contains("physical files were not removed")), 30)
                     Program.PumpUntil(Function() False, 3)     ' an error would come right behind the list
                     f.Close()
                 End Sub)
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Program.Raise(Program.Ctl(Of Label)(admin, "lblAppDomains"), "OnClick", EventArgs.Empty)
            Assert.Equal(server, moved)
            Assert.Null(domain())
            Assert.DoesNotContain(p.Messages, Function(m) m.Contains("Error Message:"))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub User_IsCreated_AndKeptInTheClientsUserRoles()
        Dim name As String = "user" & Now.ToString("HHmmssfff")
        Dim p As New Program
        Dim listed As New List(Of String)
        ' ready once the lists are in and the second request of the opening (a timer's, 300 ms after) is answered too
        p.Answer("UserRoles", Function(f) Program.Ctl(Of ListBox)(f, "lstUsers").Items.Count > 0 AndAlso
                                  Not CType(f.GetType().GetProperty("Timer1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Timer).Enabled AndAlso
                                  Not Application.OpenForms.OfType(Of PelreTo.PririRia.CRSendAndWaitForm).Any,
                 Sub(f)
                     Program.Ctl(Of TextBox)(f, "txtUser_AddUser").Text = name
                     Program.Ctl(Of TextBox)(f, "txtPwd_AddUser").Text = "secret"
                     Program.Ctl(Of Button)(f, "btnCreateUser").PerformClick()
                     listed.AddRange(Program.Ctl(Of ListBox)(f, "lstUsers").Items.Cast(Of String))
                     Program.Ctl(Of Button)(f, "btnOK").PerformClick()
                 End Sub)
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Program.Raise(Program.Ctl(Of Label)(admin, "lblUserAdmin"), "OnClick", EventArgs.Empty)
            Assert.Contains(p.Messages, Function(m) m.Contains("User Created: " & name))
            Assert.Contains(name, listed)
            Assert.False(Program.[Global](Of CRUsersRoles.CRAdmin.CRUsersAndRoleData)("MyUserRoles").Users.Item(name).IsAdmin)
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub CodeStoreFunction_IsSavedOnTheServer_AndListed()
        Dim fn As String = "Upper" & Now.ToString("HHmmssfff")
        Dim p As New Program
        Dim listed As New List(Of String)
        p.Answer("CodeStoreAdmin", Function(f) Program.FindButton(f, "New") IsNot Nothing AndAlso Not Application.OpenForms.OfType(Of PelreTo.PririRia.CRSendAndWaitForm).Any,
                 Sub(f)
                                       Dim fld As Func(Of String, Control) = Function(n) CType(f.GetType().GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Control)
                                       Program.FindButton(f, "New").PerformClick()
                                       fld("m_Name").Text = fn
                                       fld("m_Return").Text = "String"      ' (every job's build compiles the code store)
                                       fld("m_Params").Text = "s As String"
                                       fld("m_Code").Text = "Return s.ToUpper()"
                                       Program.FindButton(f, "Save").PerformClick()
                                       listed.AddRange(CType(fld("m_List"), ListBox).Items.Cast(Of Object).Select(Function(i) CStr(i.GetType().GetProperty("FunctionName").GetValue(i))))
                                       f.Close()
                                   End Sub)
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Program.Raise(Program.Ctl(Of LinkLabel)(admin, "llCodeStore"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            Assert.Contains(fn, listed)
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub StartWindowOption_IsKeptForTheNextStart()
        Dim p As New Program
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Dim opt As DevExpress.XtraEditors.RadioGroup = Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(admin, "rdoOnAppStartupStartWindow")
            opt.SelectedIndex = 1       ' do not open the start window
            p.Stop()
            Dim again As New Program
            again.SignOnTo(S.Port, "administrator", "manager")
            again.Start()
            Assert.True(Program.PumpUntil(Function() Program.[Global](Of Boolean)("ValidConnection")))
            Application.DoEvents()
            Assert.Empty(again.Main.MdiChildren.OfType(Of CRClient.HelperWindow))
            again.Click("VIEW_ADMINISTER")
            Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(again.Main.MdiChildren.OfType(Of CRClient.Admin).Single, "rdoOnAppStartupStartWindow").SelectedIndex = 0
            again.Stop()
            Assert.True(New CRAppConfig.CR.CRConfigFile().ConfigSettings.ShowStartup)
        Finally
            p.Stop()
            Dim cfg As New CRAppConfig.CR.CRConfigFile      ' the other tests start with the start window
            cfg.ConfigSettings.ShowStartup = True
            cfg.WriteConfigFile()
            cfg.Cleanup()
        End Try
    End Sub
    <Fact>
    Public Sub Options_AreShownAsSaved_WhenAdministerOpensAgain()
        Dim p As New Program
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(admin, "rdoOnAppStartupStartWindow").SelectedIndex = 1   ' hide the start window
            Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(admin, "rdoObjectDoubleClick").SelectedIndex = 1         ' open the properties window
            admin.Close()
            p.Click("VIEW_ADMINISTER")
            Dim again As CRClient.Admin = p.Main.MdiChildren.OfType(Of CRClient.Admin).Single
            Assert.NotSame(admin, again)
            Assert.Equal(1, Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(again, "rdoOnAppStartupStartWindow").SelectedIndex)
            Assert.Equal(1, Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(again, "rdoObjectDoubleClick").SelectedIndex)
            Dim cfg As New CRAppConfig.CR.CRConfigFile
            Assert.False(cfg.ConfigSettings.ShowStartup)
            Assert.False(cfg.ConfigSettings.ObjectDblClickOpensColumnLayout)
            cfg.Cleanup()
        Finally
            p.Stop()
            Dim cfg As New CRAppConfig.CR.CRConfigFile      ' the other tests start with the defaults
            cfg.ConfigSettings.ShowStartup = True
            cfg.ConfigSettings.ObjectDblClickOpensColumnLayout = True
            cfg.WriteConfigFile()
            cfg.Cleanup()
        End Try
    End Sub

    <Fact>
    Public Sub FileStructureLayout_IsSavedInTheRepository_AndLoadedBack()
        Dim name As String = "Layout" & Now.ToString("HHmmssfff")
        Dim folder As String = Path.Combine(Path.GetTempPath(), name)
        Directory.CreateDirectory(folder)
        Dim p As New Program
        Dim loaded As New List(Of String)
        p.Answer("FSMetaData", Sub(f)
                                   Dim fld As Func(Of String, Control) = Function(n) CType(f.GetType().GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Control)
                                   fld("m_Domain").Text = "SharedDomain"
                                   fld("m_Name").Text = name
                                   fld("m_Version").Text = "1"
                                   fld("m_File").Text = folder & "\"
                                   Program.FindButton(f, "Load").PerformClick()        ' none yet: an empty layout
                                   Dim grid As DataGridView = CType(fld("m_Grid"), DataGridView)
                                   CType(grid.DataSource, DataTable).Rows.Add("ID", "id", "Integer", "0", "0", "True")
                                   Program.FindButton(f, "Save").PerformClick()
                                   CType(grid.DataSource, DataTable).Rows.Clear()
                                   Program.FindButton(f, "Load").PerformClick()
                                   For Each r As DataRow In CType(grid.DataSource, DataTable).Rows
                                       loaded.Add(String.Join("|", r.ItemArray))
                                   Next
                                   f.Close()
                               End Sub)
        Try
            Dim admin As CRClient.Admin = OpenAdmin(p)
            Program.Raise(Program.Ctl(Of LinkLabel)(admin, "llFileStructureMetaData"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            Assert.Contains(p.Messages, Function(m) m.Contains("Saved."))
            Assert.Equal({"ID|id|Integer|0|0|True"}, loaded)
        Finally
            p.Stop()
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class
