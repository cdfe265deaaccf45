''' <summary>
''' Modal plain-text editor. The constructor keeps the text in m_Text and Load copies it into
''' txtText. InputText reads the live box contents whether or not OK was pressed, so callers must
''' check Status first.
''' </summary>
Public Class TextEditorWindow
    Dim m_Text As String
    Dim m_Status As Boolean

    Public Sub New(ByVal InputText As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Text = InputText
        m_Status = False
    End Sub

    Private Sub TextEditorWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text is applied at Load rather than in the constructor, from the stored field.
        txtText.Text = m_Text
    End Sub

    Public Property [InputText]() As String
        Get
            ' The getter reads the box each time, so after Cancel it still returns the edited
            ' text. Nothing is turned into "".
            m_Text = txtText.Text
            If m_Text Is Nothing Then m_Text = ""
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
            If m_Text Is Nothing Then m_Text = ""
            txtText.Text = m_Text
        End Set
    End Property

    Public ReadOnly Property [Status]() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Status has no setter, so this handler is the only way it becomes True.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
