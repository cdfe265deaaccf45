''' <summary>
''' Dialog for editing a block of text. The constructor stores the text, and Load copies it into
''' txtText. After the form closes, the caller reads status, which only OK sets to True, and
''' InputText, which returns the box's current contents with Nothing turned into an empty string.
''' </summary>
Public Class TextEditorWindow
    Dim m_Text As String
    Dim m_Status As Boolean

    Public Sub New(ByVal InputText As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Text = InputText
        m_Status = False
    End Sub

    Public Property status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Boolean)
            m_Status = Value
        End Set
    End Property

    Private Sub TextEditorWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtText.Text = m_Text
    End Sub

    Public Property InputText() As String
        Get
            ' Reads back from the text box rather than the stored copy, so the edits made in the
            ' dialog are what get returned.
            m_Text = Me.txtText.Text
            If m_Text Is Nothing Then
                m_Text = ""
            End If
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
            If m_Text Is Nothing Then
                m_Text = ""
            End If
            Me.txtText.Text = m_Text
        End Set
    End Property


    Public Property ShowInsertGroupParameterButton() As Boolean
        Get
            Return Me.btnInsertGroupParam.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.btnInsertGroupParam.Visible = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    Private Sub btnInsertGroupParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertGroupParam.Click
        ' Collapsing the selection makes Paste insert the marker at the caret instead of replacing
        ' selected text; the marker goes through the system clipboard, so whatever the user had
        ' copied there is overwritten.
        Me.txtText.SelectionLength = 0
        Clipboard.SetText("<CRP>GROUPVALUE</CRP>")
        Me.txtText.Paste()
        Application.DoEvents()
    End Sub
End Class
