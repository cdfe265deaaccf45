Imports PelreTo.PririRia

''' <summary>
''' The connection dialog that CRDataViewer opens: it shows while it connects to ServerName:Port through 022's
''' VISServerInterface (its non-visual relative), then closes. ConnectionValid and ConnectionObject give the result.
''' </summary>
Public Class CRServerInterface
    Inherits Form

    Private ReadOnly m_Server As New BeldeTia.LorsaBex.VISServerInterface
    Private m_Valid As Boolean

    Public Property ServerName() As String
    Public Property Port() As String
    Public Property UserName() As String
    Public Property Password() As String
    ''' <summary>Seconds.</summary>
    Public Property Timeout() As Integer

    Public Sub New()
        Text = "Server"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 60)
        ControlBox = False
        Controls.Add(New Label With {.Text = "Connecting to the server...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub

    Public ReadOnly Property ConnectionValid() As Boolean
        Get
            Return m_Valid
        End Get
    End Property

    Public ReadOnly Property ConnectionObject() As SmartConnection
        Get
            Return m_Server.ConnectionObject
        End Get
    End Property

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Application.DoEvents()
        m_Server.ServerName = ServerName
        m_Server.Port = Port
        m_Server.UserName = UserName
        m_Server.Password = Password
        m_Server.Timeout = Timeout * 2
        m_Valid = m_Server.Connect() AndAlso m_Server.ConnectionValid
        Close()
    End Sub

    Public Sub UnHookEvents()
        m_Server.UnHookEvents()
    End Sub
End Class
