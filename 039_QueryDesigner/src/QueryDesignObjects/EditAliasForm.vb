' A dialog for editing an alias: the caller sets Alias, which also fills the text box, and
' Description, then shows the form and reads Status and Alias after it closes. OK with blank or
' whitespace-only text shows a message and keeps the form open.
Namespace QueryDesignObjects
Public Class EditAliasForm
    Private m_Status As Boolean
    Private m_Alias As String
#Region "Event Handlers"
    Private Sub EditAliasForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Status starts False on each load, so closing the window any way other than OK reports no
        ' change.
        m_Status = False
    End Sub
#End Region
#Region "Public Properties"
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    Public Property [Alias]() As String
        Get
            Return m_Alias
        End Get
        Set(ByVal Value As String)
            m_Alias = Value
            txtName.Text = Value
        End Set
    End Property
    Public WriteOnly Property Description() As String
        Set(ByVal Value As String)
            lblDescription.Text = Value
        End Set
    End Property
#End Region
#Region "Control Event Handlers"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If (txtName.Text.Trim() = "") Then
            NorteVo.Globals.bsMessageBox("The alias cannot be blank", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Else
            ' Stores the text untrimmed, so " a " keeps its spaces.
            m_Alias = txtName.Text
            m_Status = True
            Me.Close()
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
#End Region
End Class
End Namespace
