''' <summary>
''' Asks for the name a favourite connection (or a new database column of the type mapping) is kept
''' under. FavoriteDbName is shown as the suggestion; Status is True only when OK is clicked with a
''' name.
''' </summary>
Public Class GetFavoriteDBName
    Inherits System.Windows.Forms.Form

    Private m_Status As Boolean
    Private m_FavoriteDbName As String = ""
    Friend WithEvents lblName As New System.Windows.Forms.Label
    Friend WithEvents txtName As New System.Windows.Forms.TextBox
    Friend WithEvents btnOK As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button

    Public Sub New()
        Me.Text = "Favorite Name"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New System.Drawing.Size(360, 96)
        lblName.Text = "Name:"
        lblName.SetBounds(12, 15, 50, 20)
        txtName.SetBounds(64, 12, 284, 20)
        btnOK.Text = "OK"
        btnOK.SetBounds(192, 60, 75, 23)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(273, 60, 75, 23)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblName, txtName, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal value As Boolean)
            m_Status = value
        End Set
    End Property

    Public Property FavoriteDbName() As String
        Get
            Return m_FavoriteDbName
        End Get
        Set(ByVal value As String)
            m_FavoriteDbName = value
        End Set
    End Property

    Private Sub GetFavoriteDBName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
        txtName.Text = m_FavoriteDbName
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtName.Text.Trim = "" Then
            txtName.Focus()
            Exit Sub
        End If
        m_FavoriteDbName = txtName.Text.Trim
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
