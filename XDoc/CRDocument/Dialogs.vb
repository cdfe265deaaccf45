Imports CRAdmin.CRAdmin
Imports CREvaluator.CREvaluationCode
Imports PelreTo.PririRia

Namespace CRDocument

    ''' <summary>Base of the designer's dialogs: a body above a row of buttons.</summary>
    Public MustInherit Class XDocDialog
        Inherits Form
        Protected ReadOnly Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}

        Protected Sub New(ByVal Caption As String)
            Text = Caption
            Size = New Size(720, 480)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(Buttons)
        End Sub

        Protected Function AddButton(ByVal Caption As String, ByVal OnClick As Action) As Button
            Dim b As New Button With {.Text = Caption, .AutoSize = True}
            AddHandler b.Click, Sub() OnClick()
            Buttons.Controls.Add(b)
            Return b
        End Function
    End Class

    ''' <summary>The compile results of a set of jobs: pick a job to see its errors and warnings and the compiler's output.</summary>
    Public Class SelectCompilerErrorsByJob
        Inherits XDocDialog
        Private ReadOnly m_Jobs As New ListBox With {.Dock = DockStyle.Left, .Width = 200}
        Private ReadOnly m_Errors As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Private ReadOnly m_Output As New TextBox With {.Dock = DockStyle.Bottom, .Height = 120, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}

        Public Sub New(ByVal Outputs As CompilationReturnObjects)
            MyBase.New("Compiler results")
            Controls.Add(m_Errors)
            Controls.Add(m_Output)
            Controls.Add(m_Jobs)
            m_Errors.BringToFront()
            AddButton("Close", Sub() Close())
            For Each o As CompilationReturnObject In Outputs
                If o IsNot Nothing Then m_Jobs.Items.Add(New JobItem With {.Result = o})
            Next
            AddHandler m_Jobs.SelectedIndexChanged, Sub() ShowJob(CType(m_Jobs.SelectedItem, JobItem))
            If m_Jobs.Items.Count > 0 Then m_Jobs.SelectedIndex = 0
        End Sub

        Private Sub ShowJob(ByVal Item As JobItem)
            Dim t As New DataTable
            For Each c As String In {"Type", "Line", "Column", "Number", "Message"}
                t.Columns.Add(c)
            Next
            If Item Is Nothing Then Exit Sub
            If Item.Result.CompileErrors IsNot Nothing Then
                For Each e As CRCompilerError In Item.Result.CompileErrors
                    t.Rows.Add(If(e.IsWarning, "Warning", If(e.IsOtherError, "Other", "Error")), e.Line, e.Column, e.ErrorNumber, e.ErrorText)
                Next
            End If
            m_Errors.DataSource = t
            m_Output.Text = Item.Result.Output & If(Item.Result.AdditionalMessages <> "", vbCrLf & Item.Result.AdditionalMessages, "")
        End Sub

        Private Class JobItem
            Public Result As CompilationReturnObject
            Public Overrides Function ToString() As String
                Dim n As Integer = If(Result.CompileErrors Is Nothing, 0, Result.CompileErrors.Count)
                Return Result.JobName & If(n > 0, " (" & n & ")", "")
            End Function
        End Class
    End Class

    ''' <summary>The server's code store: its functions listed, edited, added, deleted and compiled to check them.</summary>
    Public Class CodeStoreAdmin
        Inherits XDocDialog
        Private ReadOnly m_Conn As SmartConnection
        Private ReadOnly m_Wait As Integer
        Private ReadOnly m_List As New ListBox With {.Dock = DockStyle.Left, .Width = 200}
        Private ReadOnly m_Name As New TextBox
        Private ReadOnly m_Group As New TextBox
        Private ReadOnly m_Return As New TextBox With {.Text = "String"}
        Private ReadOnly m_Params As New TextBox With {.Multiline = True, .Height = 50}
        Private ReadOnly m_Imports As New TextBox With {.Multiline = True, .Height = 40}
        Private ReadOnly m_Code As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .AcceptsReturn = True, .AcceptsTab = True}

        Public Sub New(ByVal Conn As SmartConnection, ByVal WaitTime As Integer, ByVal Roles As ArrayList)
            MyBase.New("Code Store")
            m_Conn = Conn
            m_Wait = WaitTime
            Dim fields As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .AutoSize = True}
            For Each f In {Tuple.Create("Function", CType(m_Name, Control)), Tuple.Create("Group", CType(m_Group, Control)),
                           Tuple.Create("Returns", CType(m_Return, Control)), Tuple.Create("Parameters (name As type, one a line)", CType(m_Params, Control)),
                           Tuple.Create("Imports", CType(m_Imports, Control))}
                fields.Controls.Add(New Label With {.Text = f.Item1, .AutoSize = True})
                f.Item2.Width = 400
                fields.Controls.Add(f.Item2)
            Next
            Controls.Add(m_Code)
            Controls.Add(fields)
            Controls.Add(m_List)
            m_Code.BringToFront()
            AddButton("Close", Sub() Close())
            AddButton("Delete", AddressOf DeleteItem)
            AddButton("Save", AddressOf SaveItem)
            AddButton("New", Sub() ShowItem(New CREvaluatorInterface))
            AddHandler m_List.SelectedIndexChanged, Sub() ShowItem(TryCast(m_List.SelectedItem, CREvaluatorInterface))
            AddHandler Load, Sub() ShowList(AskServer(m_Conn, m_Wait, "ADMIN_REQUESTCODESTORELIST", New CRSimpleMessage(""), "PROCESSCODESTORELIST"))
        End Sub

        Private Sub ShowList(ByVal Items As Object)
            m_List.Items.Clear()
            If TypeOf Items Is CRCodeStoreItems Then
                For Each i As CREvaluatorInterface In CType(Items, CRCodeStoreItems)
                    m_List.Items.Add(i)
                Next
            End If
            m_List.DisplayMember = "FunctionName"
        End Sub

        Private Sub ShowItem(ByVal i As CREvaluatorInterface)
            If i Is Nothing Then Exit Sub
            m_Name.Text = i.FunctionName
            m_Group.Text = i.GroupName
            m_Return.Text = i.ReturnType
            m_Imports.Text = i.Imports
            m_Code.Text = i.Code
            m_Params.Text = String.Join(vbCrLf, i.Params.Cast(Of CREvalParam).Select(Function(p) p.ParameterName & " As " & p.ParameterType))
        End Sub

        Private Function ItemFromFields() As CREvaluatorInterface
            Dim i As New CREvaluatorInterface With {.FunctionName = m_Name.Text.Trim, .GroupName = m_Group.Text, .ReturnType = m_Return.Text.Trim,
                                                    .Imports = m_Imports.Text, .Code = m_Code.Text}
            For Each line As String In m_Params.Lines
                Dim parts As String() = line.Split(New String() {" As ", " as "}, StringSplitOptions.None)
                If parts.Length = 2 Then i.AddParameter(parts(0).Trim, parts(1).Trim)
            Next
            Return i
        End Function

        Private Sub SaveItem()
            If m_Name.Text.Trim = "" Then MsgBox("Name the function first.", MsgBoxStyle.Exclamation, "Code Store") : Exit Sub
            ShowList(AskServer(m_Conn, m_Wait, "ADMIN_ADDCODESTOREITEM", ItemFromFields(), "PROCESSCODESTORELIST"))
        End Sub

        Private Sub DeleteItem()
            If m_List.SelectedItem Is Nothing Then Exit Sub
            ShowList(AskServer(m_Conn, m_Wait, "ADMIN_DELETECODESTOREITEM", m_List.SelectedItem, "PROCESSCODESTORELIST"))
        End Sub
    End Class

    ''' <summary>The file-structure metadata repository: load a column layout by name and version, edit it, save it.</summary>
    Public Class FSMetaData
        Inherits XDocDialog
        Private ReadOnly m_Conn As SmartConnection
        Private ReadOnly m_Wait As Integer
        Private ReadOnly m_Domain As New TextBox With {.Width = 200}
        Private ReadOnly m_Name As New TextBox With {.Width = 200}
        Private ReadOnly m_Version As New TextBox With {.Width = 80}
        Private ReadOnly m_File As New TextBox With {.Width = 400}
        Private ReadOnly m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Private m_Data As CRFileStructureMetaData

        Public Sub New(ByVal Conn As SmartConnection, ByVal WaitTime As Integer, ByVal Roles As ArrayList, ByVal SelectOnly As Boolean)
            MyBase.New("File Structure Metadata")
            m_Conn = Conn
            m_Wait = WaitTime
            Dim top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
            For Each f In {Tuple.Create("Domain", m_Domain), Tuple.Create("Name", m_Name), Tuple.Create("Version", m_Version), Tuple.Create("File", m_File)}
                top.Controls.Add(New Label With {.Text = f.Item1, .AutoSize = True})
                top.Controls.Add(f.Item2)
            Next
            Controls.Add(m_Grid)
            Controls.Add(top)
            m_Grid.BringToFront()
            AddButton("Close", Sub() Close())
            AddButton("Save", AddressOf SaveLayout).Enabled = Not SelectOnly
            AddButton("Load", AddressOf LoadLayout)
        End Sub

        Private Sub LoadLayout()
            ' The server reads the layout from the folder in UDF1 and checks first that UDF2, the layout's file in it, exists.
            Dim folder As String = If(m_File.Text.EndsWith("\"), m_File.Text, m_File.Text & "\")
            Dim msg As New CRSimpleMessage(m_Name.Text) With {.UDF1 = folder, .UDF2 = folder & m_Name.Text & ".xml", .UDF3 = m_Domain.Text}
            m_Data = TryCast(AskServer(m_Conn, m_Wait, "ADMIN_GETFSMETADATA", msg, "PROCESSMETADATARETURN"), CRFileStructureMetaData)
            Dim t As New DataTable
            For Each c As String In {"Column", "Actual", "Type", "Size", "Decimals", "Key"}
                t.Columns.Add(c)
            Next
            If m_Data IsNot Nothing Then
                For Each f As DrataRa.CRStructure.FileStructure In m_Data.GetFileStructureCollection
                    t.Rows.Add(f.AliasColumnName, f.ActualColumnName, f.Datatype, f.ColumnSize, f.ColumnDecs, f.IsKey)
                Next
            End If
            m_Grid.DataSource = t
        End Sub

        Private Sub SaveLayout()
            If m_Data Is Nothing Then m_Data = New CRFileStructureMetaData With {.Name = m_Name.Text, .CurrentVersion = m_Version.Text,
                                                                                .FilePath = m_File.Text, .ApplicationDomain = m_Domain.Text}
            Dim layout As New DrataRa.CRStructure.CRFileStructure
            For Each r As DataRow In CType(m_Grid.DataSource, DataTable).Rows
                layout.Add(New DrataRa.CRStructure.FileStructure With {.AliasColumnName = CStr(r(0)), .ActualColumnName = CStr(r(1)), .Datatype = CStr(r(2)),
                    .ColumnSize = CInt(Val(r(3))), .ColumnDecs = CInt(Val(r(4))), .IsKey = CStr(r(5)) = "True"})
            Next
            m_Data.SetFileStructureCollection(layout)
            m_Data.BuildFsArray()
            Dim answer As Object = AskServer(m_Conn, m_Wait, "ADMIN_SAVEFSMETADATA", m_Data, "PROCESSSAVEMETADATASTATUS")
            MsgBox(If(answer Is Nothing, "The server did not answer.", "Saved."), MsgBoxStyle.Information, Text)
        End Sub
    End Class

    ''' <summary>Checks, before a job is run, what the server knows of it: that it is compiled and not running now.</summary>
    Public Class CompilerValidation
        Inherits XDocDialog
        Public Enum ValidationTypes
            ValidateAgainstDesign
        End Enum
        Private ReadOnly m_Conn As SmartConnection
        Private ReadOnly m_Wait As Integer
        Private ReadOnly m_Report As New ListBox With {.Dock = DockStyle.Fill}
        Private ReadOnly m_Run As Button

        Public Property JobName() As String = ""
        Public Property JobPath() As String = ""
        Public Property AppDomainName() As String = ""
        Public Property AppDomainPath() As String = ""
        Public Property Status() As Boolean
        Public Property JobInfo() As JobValidationInfo

        Public Sub New(ByVal ValidationType As ValidationTypes, ByVal Design As Object, ByVal AppDomains As CRApplicationDomain(),
                       ByVal Conn As SmartConnection, ByVal WaitTime As Integer)
            MyBase.New("Validate job")
            m_Conn = Conn
            m_Wait = WaitTime
            Controls.Add(m_Report)
            m_Report.BringToFront()
            AddButton("Cancel", Sub()
                                    Status = False
                                    Close()
                                End Sub)
            m_Run = AddButton("Run", Sub()
                                         Status = True
                                         Close()
                                     End Sub)
            AddHandler Load, AddressOf Validate
        End Sub

        Private Sub Validate()
            Dim ask As New JobValidationInfo With {.JobName = JobName, .JobFilename = JobPath, .AppDomain = AppDomainName, .AppDomainPath = AppDomainPath}
            JobInfo = TryCast(AskServer(m_Conn, m_Wait, "ADMIN_REQUESTJOBVALIDATIONINFO", ask, "PROCESSJOBVALIDATIONINFO"), JobValidationInfo)
            Dim ok As Boolean = JobInfo IsNot Nothing
            If Not ok Then
                m_Report.Items.Add("The server did not answer for " & JobName & ".")
            Else
                m_Report.Items.Add(If(JobInfo.FileExists, "Compiled: yes", "Compiled: no - compile the job first"))
                m_Report.Items.Add("Status: " & JobInfo.CurrentStatus)
                If JobInfo.CurrentStatus = "Running" Then m_Report.Items.Add("The job is running now.")
                ok = JobInfo.FileExists AndAlso JobInfo.CurrentStatus <> "Running"
            End If
            m_Run.Enabled = ok
        End Sub
    End Class

End Namespace
