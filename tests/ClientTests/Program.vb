Imports System.Reflection

''' <summary>
''' Runs the client from its start (011's MainForm) the way a user does: each dialog that opens is handed to the answer
''' given for its type, message boxes are closed and their text kept.
''' </summary>
Friend Class Program

    Public ReadOnly Main As New CRClient.MainForm
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Message boxes that ask are answered Yes (else every message box is closed).</summary>
    Public Confirm As Boolean
    Private ReadOnly m_Answers As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly m_Ready As New Dictionary(Of String, Func(Of Form, Boolean))
    Private ReadOnly m_Answered As New HashSet(Of Form)
    Private WithEvents m_Watch As New Timer With {.Interval = 100}

    ''' <summary>Answers each form of type name typeName that opens (once per form).</summary>
    Public Sub Answer(ByVal typeName As String, ByVal answer As Action(Of Form))
        m_Answers(typeName) = answer
    End Sub

    ''' <summary>Answers each form of type name typeName once ready(form) holds (a dialog still busy is left alone).</summary>
    Public Sub Answer(ByVal typeName As String, ByVal ready As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        m_Ready(typeName) = ready
        m_Answers(typeName) = answer
    End Sub

    Public Sub Start()
        m_Watch.Start()
        Main.Show()
    End Sub

    ''' <summary>Runs the message loop until done() holds or the time is up.</summary>
    Public Shared Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Private Sub m_Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Watch.Tick
        For Each f As Form In Application.OpenForms
            If Not f.Visible OrElse m_Answered.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = ""
                For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                    If fi.FieldType Is GetType(String) Then text &= CStr(fi.GetValue(f)) & "|"
                Next
                Messages.Add(text)
                m_Answered.Add(f)
                Dim yes As Button = If(Confirm, FindButton(f, "Yes"), Nothing)
                If yes IsNot Nothing Then f.BeginInvoke(New MethodInvoker(AddressOf yes.PerformClick)) Else f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Exit For
            End If
            Dim key As String = If(m_Answers.ContainsKey(f.Name), f.Name, f.GetType().Name)
            If m_Answers.ContainsKey(key) AndAlso (Not m_Ready.ContainsKey(key) OrElse m_Ready(key)(f)) Then
                m_Answered.Add(f)
                Dim answer As Action(Of Form) = m_Answers(key)
                Dim target As Form = f
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        answer(target)
                                                    Catch ex As Exception   ' kept as a message, the form closed: a test waits for no dialog left open
                                                        Messages.Add("answer to " & key & " failed: " & ex.ToString)
                                                        target.Close()
                                                    End Try
                                                End Sub))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Closes the client, still answering what its closing asks (a failed test may leave a design unsaved).</summary>
    Public Sub [Stop]()
        If Not Main.IsDisposed Then Main.Close()
        m_Watch.Stop()
    End Sub

    ''' <summary>The first visible, enabled button with this text (access keys aside) under parent.</summary>
    Public Shared Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text.Replace("&", "") AndAlso c.Visible AndAlso c.Enabled Then Return DirectCast(c, Button)
            Dim b As Button = FindButton(c, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Answers a save file dialog (Mono's): the file name typed, then Save.</summary>
    Public Shared Sub SaveFileAs(ByVal f As Form, ByVal file As String)
        Dim boxes As New List(Of ComboBox)
        Dim walk As Action(Of Control) = Sub(c)
                                             If TypeOf c Is ComboBox Then boxes.Add(CType(c, ComboBox))
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(f)
        boxes.First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        FindButton(f, "Save").PerformClick()
    End Sub

    ''' <summary>A form's control (a designer field) by its name (the field itself where the designer gives no Name).</summary>
    Public Shared Function Ctl(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Dim found() As Control = owner.Controls.Find(name, True)
        If found.Length > 0 Then Return DirectCast(found(0), T)
        Return DirectCast(owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), T)
    End Function

    ''' <summary>
    ''' Answers the start as a user of a new install does: the licence wizard takes the trial key, the
    ''' splash is clicked away and the sign-on is to the server on port as user with pwd. Start runs it.
    ''' </summary>
    Public Sub SignOnTo(ByVal port As Integer, ByVal user As String, ByVal pwd As String)
        IO.File.Delete(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VIS.LIC")) ' as a new install
        Answer("LicenseWizard", Sub(f)
                                    FindButton(f, "&Next >").PerformClick()
                                    FindButton(f, "&Finish").PerformClick()
                                End Sub)
        Answer("Splash", Sub(f) f.Close())
        Answer("SignOn", Sub(f) SignOn(f, port, user, pwd))
    End Sub

    Public Shared Sub SignOn(ByVal f As Form, ByVal port As Integer, ByVal user As String, ByVal pwd As String)
        Ctl(Of TextBox)(f, "txtServer").Text = "127.0.0.1"
        Ctl(Of TextBox)(f, "txtPort").Text = port.ToString
        Ctl(Of TextBox)(f, "txtUser").Text = user
        Ctl(Of TextBox)(f, "txtPassword").Text = pwd
        FindButton(f, "OK").PerformClick()
    End Sub

    ''' <summary>A value the client keeps in its Globals module.</summary>
    Public Shared Function [Global](Of T)(ByVal name As String) As T
        Return CType(GetType(CRClient.MainForm).Assembly.GetType("CRClient.Globals").GetField(name).GetValue(Nothing), T)
    End Function

    ''' <summary>Runs the main window's menu or toolbar command that this constant (of Globals, else of MainForm) names,
    ''' as its click does.</summary>
    Public Sub Click(ByVal command As String)
        Dim own As FieldInfo = GetType(CRClient.MainForm).GetField(command, BindingFlags.NonPublic Or BindingFlags.Static)
        Dim id As Integer = If(own Is Nothing, [Global](Of Integer)(command), CInt(own.GetValue(Nothing)))
        Dim bars As DevExpress.XtraBars.BarManager = CType(Main.GetType().GetProperty("bm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), DevExpress.XtraBars.BarManager)
        bars.Items.First(Function(i) i.Id = id).PerformClick()
    End Sub

    ''' <summary>Raises a control's protected On... event method with these arguments, as the user's action does.</summary>
    Public Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>Answers 028's server file dialog: the folder Jobs of the domain it shows, the design name given.</summary>
    Public Shared Sub SaveAs(ByVal f As Form, ByVal designName As String)
        Dim tree As TreeView = Ctl(Of TreeView)(f, "TreeView1")
        PumpUntil(Function() tree.Nodes.Count > 0, 30)
        tree.SelectedNode = tree.Nodes(0)
        Ctl(Of TextBox)(f, "txtDesignName").Text = designName
        FindButton(f, "OK").PerformClick()
    End Sub

    ''' <summary>Signs on (see SignOnTo) and opens a new design (an ETL job, as a new design is); saving it (menu Save or
    ''' Build) puts it in the Jobs folder as name.</summary>
    Public Function NewDesign(ByVal port As Integer, ByVal name As String) As CRClient.XFormDoc
        SignOnTo(port, "administrator", "manager")
        Answer("CRSelectJob", Sub(f) SaveAs(f, name))
        Start()
        PumpUntil(Function() [Global](Of Boolean)("ValidConnection"))
        Click("FILE_NEW")
        Return CType(Main.ActiveMdiChild, CRClient.XFormDoc)
    End Function

    ''' <summary>
    ''' Opens a new design (see NewDesign) of a sequence job of program steps, each running sh -c with its script and
    ''' connected to the next.
    ''' </summary>
    Public Function Design(ByVal port As Integer, ByVal name As String, ByVal ParamArray scripts() As String) As CRClient.XFormDoc
        Dim doc As CRClient.XFormDoc = NewDesign(port, name)
        doc.XDoc.JobType = XDoc.CRDocument.XDocument.JobTypes.SequenceJob
        Dim before As XDoc.CRDocument.ExecCRObjectIcon = Nothing
        For i As Integer = 0 To scripts.Length - 1
            Dim run As XDoc.CRDocument.ExecCRObjectIcon = CType(DesignTests.Drop(doc, "EXEC", 60 + 200 * i, 60), XDoc.CRDocument.ExecCRObjectIcon)
            run.Command = "/bin/sh"
            run.CommandLineArguments = "-c """ & scripts(i) & """"
            If before IsNot Nothing Then DesignTests.Connect(Me, doc, before, run)
            before = run
        Next
        Return doc
    End Function

    ''' <summary>
    ''' Designs the job (see Design) and builds it (menu Build, which saves it first), and hands back job control, which
    ''' the build opened, with the job's row selected. A run is let through the job's validation.
    ''' </summary>
    Public Function BuildJob(ByVal port As Integer, ByVal name As String, ByVal ParamArray scripts() As String) As CRClient.JobControlForm
        Design(port, name, scripts)
        Return Build(name)
    End Function

    ''' <summary>Builds the open design name as BuildJob does.</summary>
    Public Function Build(ByVal name As String) As CRClient.JobControlForm
        Answer("CompilerValidation", Function(f) FindButton(f, "Run") IsNot Nothing, Sub(f) FindButton(f, "Run").PerformClick())
        Click("BUILD_EXECUTABLE")
        Dim jc As CRClient.JobControlForm = Main.MdiChildren.OfType(Of CRClient.JobControlForm).Single
        PumpUntil(Function() Row(jc, name) IsNot Nothing)
        Row(jc, name).Selected = True
        Return jc
    End Function

    ''' <summary>A job's row in job control's list (Nothing until it is listed).</summary>
    Public Shared Function Row(ByVal jc As CRClient.JobControlForm, ByVal name As String) As ListViewItem
        Return Ctl(Of ListView)(jc, "JobsList").Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = name)
    End Function

    ''' <summary>The status job control shows for a job.</summary>
    Public Shared Function Status(ByVal jc As CRClient.JobControlForm, ByVal name As String) As String
        Dim r As ListViewItem = Row(jc, name)
        Return If(r Is Nothing, "", r.SubItems(1).Text)
    End Function
End Class
