Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>A loopback SMTP listener that accepts every message and keeps its text.</summary>
Public Class SmtpSink
    Implements IDisposable

    Private ReadOnly m_Listener As TcpListener
    Public ReadOnly Mails As New List(Of String)

    ''' <summary>Listens on the port given, or on a free one.</summary>
    Public Sub New(Optional ByVal port As Integer = 0)
        m_Listener = New TcpListener(IPAddress.Loopback, port)
        m_Listener.Start()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(m_Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Function MailTo(ByVal address As String) As String
        SyncLock Mails
            Return Mails.Single(Function(m) m.Contains("To: " & address))
        End SyncLock
    End Function

    Private Sub Serve()
        Try
            Do
                Using c As TcpClient = m_Listener.AcceptTcpClient(), r As New StreamReader(c.GetStream), w As New StreamWriter(c.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    w.WriteLine("220 sink")
                    Dim line As String = r.ReadLine()
                    Do While line IsNot Nothing AndAlso Not line.ToUpper.StartsWith("QUIT")
                        If line.ToUpper.StartsWith("DATA") Then
                            w.WriteLine("354 go on")
                            Dim mail As New Text.StringBuilder
                            line = r.ReadLine()
                            Do Until line Is Nothing OrElse line = "."
                                mail.AppendLine(line)
                                line = r.ReadLine()
                            Loop
                            SyncLock Mails
                                Mails.Add(mail.ToString)
                            End SyncLock
                        End If
                        w.WriteLine("250 ok")
                        line = r.ReadLine()
                    Loop
                    w.WriteLine("221 bye")
                End Using
            Loop
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is IOException
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Listener.Stop()
    End Sub
End Class
