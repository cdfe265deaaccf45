Imports DorbeTo
Imports PelreTo.PririRia

Namespace CRDocument

    ''' <summary>
    ''' Edits one piece of VB code (a mapping column's function, a step's code) between its header and footer lines,
    ''' in the suite's code editor with a member list for the aliases and fields it is given. OK sets Status; the
    ''' Code Store button raises CodeStoreClick.
    ''' </summary>
    Public Class CodeWindow
        Inherits Form

        Public Event CodeStoreClick()

        Private ReadOnly m_Editor As New DorbeToControl With {.Dock = DockStyle.Fill}
        Private ReadOnly m_Title As New Label With {.Dock = DockStyle.Top, .Height = 20, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly m_Help As New Label With {.Dock = DockStyle.Top, .Height = 20}
        Private ReadOnly m_Header As New Label With {.Dock = DockStyle.Top, .Height = 18, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private ReadOnly m_Footer As New Label With {.Dock = DockStyle.Bottom, .Height = 18, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private ReadOnly m_Expression As New CheckBox With {.Text = "Output as expression", .AutoSize = True}
        Private ReadOnly m_Fields As New Dictionary(Of String, ArrayList)
        Private ReadOnly m_Connection As SmartConnection
        Private ReadOnly m_WaitTime As Integer

        Public Property Status() As Boolean
        Public Property GlobalVariables() As String = ""
        Public Property OriginalColumnName() As String = ""
        Public Property OriginalColumnType() As String = ""

        ''' <summary>A code window working against the server on Conn; ShowCodeStore shows the Code Store button.</summary>
        Public Sub New(ByVal Conn As SmartConnection, ByVal WaitTime As Integer, ByVal ShowCodeStore As Boolean)
            m_Connection = Conn
            m_WaitTime = WaitTime
            Text = "Code Window"
            Size = New Size(640, 480)
            StartPosition = FormStartPosition.CenterParent
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            Dim ok As New Button With {.Text = "OK", .AutoSize = True}
            Dim cancel As New Button With {.Text = "Cancel", .AutoSize = True}
            Dim store As New Button With {.Text = "Code Store...", .AutoSize = True, .Visible = ShowCodeStore}
            AddHandler ok.Click, Sub()
                                     Status = True
                                     DialogResult = DialogResult.OK
                                 End Sub
            AddHandler cancel.Click, Sub()
                                         Status = False
                                         DialogResult = DialogResult.Cancel
                                     End Sub
            AddHandler store.Click, Sub() RaiseEvent CodeStoreClick()
            bar.Controls.AddRange({cancel, ok, store, m_Expression})
            Controls.Add(m_Editor)
            Controls.Add(m_Header)
            Controls.Add(m_Help)
            Controls.Add(m_Title)
            Controls.Add(m_Footer)
            Controls.Add(bar)
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        Public Property CodeText() As String
            Get
                Return m_Editor.Text
            End Get
            Set(ByVal value As String)
                m_Editor.Text = If(value, "")
            End Set
        End Property

        Public Property HeaderHelp() As String
            Get
                Return m_Title.Text
            End Get
            Set(ByVal value As String)
                m_Title.Text = value
            End Set
        End Property

        Public Property DescriptiveHelp() As String
            Get
                Return m_Help.Text
            End Get
            Set(ByVal value As String)
                m_Help.Text = value
            End Set
        End Property

        Public Property HeaderText() As String
            Get
                Return m_Header.Text
            End Get
            Set(ByVal value As String)
                m_Header.Text = value
            End Set
        End Property

        Public Property FooterText() As String
            Get
                Return m_Footer.Text
            End Get
            Set(ByVal value As String)
                m_Footer.Text = value
            End Set
        End Property

        Public Property WindowCaption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property OutputAsExpression() As Boolean
            Get
                Return m_Expression.Checked
            End Get
            Set(ByVal value As Boolean)
                m_Expression.Checked = value
            End Set
        End Property

        Public Property ShowExpression() As Boolean
            Get
                Return m_Expression.Visible
            End Get
            Set(ByVal value As Boolean)
                m_Expression.Visible = value
            End Set
        End Property

        ''' <summary>Offers the items of al after AliasName in the member list (DataSourceName names their source).</summary>
        Public Sub AddTrigger(ByVal DataSourceName As String, ByVal AliasName As String, ByVal al As ArrayList)
            m_Fields(AliasName) = New ArrayList(al)
            m_Editor.AddTrigger(AliasName, m_Fields(AliasName))
        End Sub

        ''' <summary>Adds one field (with its type) to the member list of AliasName.</summary>
        Public Sub AddTrigger(ByVal AliasName As String, ByVal Fld As String, ByVal FldType As String)
            If Not m_Fields.ContainsKey(AliasName) Then m_Fields(AliasName) = New ArrayList
            If Not m_Fields(AliasName).Contains(Fld) Then m_Fields(AliasName).Add(Fld)
            m_Editor.AddTrigger(AliasName, m_Fields(AliasName))
        End Sub

        ''' <summary>Offers the columns of a layout (FileStructure items) after AliasName.</summary>
        Public Sub AddIntellisenseTriggers(ByVal AliasName As String, ByVal Fields As ArrayList)
            Dim names As New ArrayList
            For Each f As Object In Fields
                Dim fs As DrataRa.CRStructure.FileStructure = TryCast(f, DrataRa.CRStructure.FileStructure)
                names.Add(If(fs IsNot Nothing, fs.AliasColumnName, f.ToString))
            Next
            AddTrigger(AliasName, AliasName, names)
        End Sub

        ''' <summary>Loads the framework's members into the member list (cached beside the program).</summary>
        Public Sub InitializeIntellisenseForVB()
            Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CorLib") & IO.Path.DirectorySeparatorChar
            IO.Directory.CreateDirectory(folder)
            m_Editor.SetCorlib(New DorbeTo.CRReflection.CRCorLibMethods(folder, False))
            m_Editor.InitCorlib(DorbeTo.CRReflection.CRCorLibMethods.SyntaxLanguages.VisualBasic)
        End Sub

        Public Sub ConfigureSyntaxEditorForVB()
            m_Editor.SetHighlighting("VBNET")
        End Sub
    End Class

End Namespace
