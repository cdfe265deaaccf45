''' <summary>
''' A dialog that collects one line of text: the caller sets its caption and prompt with Setup, may
''' prefill Value, then reads Status after it closes (true only from OK) before taking the text from
''' NewName or Value.
''' </summary>
Public Class GetNameForm

    Private m_Status As Boolean

    Private Sub GetNameForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Status starts false on each load, so closing the window without either button also
        ' reports false.
        m_Status = False
    End Sub

    Public Sub Setup(ByVal Desc As String, ByVal Title As String)
        Me.Text = Title
        lblDesc.Text = Desc
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property NewName() As String
        Get
            Return txtName.Text
        End Get
    End Property

    Public Property Value() As String
        Get
            Return txtName.Text
        End Get
        Set(ByVal value As String)
            txtName.Text = value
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

End Class
