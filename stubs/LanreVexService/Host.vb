' Stand-in host of the LanreVex web service: serves this folder's ASMX service at http://127.0.0.1:<Port>/LanreVex/
' (also named http://localhost:<Port>/LanreVex/, as the programs' default URLs name it)
' through Mono's ASP.NET runtime (System.Web.Hosting), as xsp4 would. Debian's xsp4 4.2 does not start on Mono 6.8
' (it needs Mono.Security.Protocol.Tls, which Mono 6 dropped), so this small HttpListener front takes its place.
' Start: mono bin/LanreVexService.exe [port]   (the port defaults to Web.config's appSetting "Port").
Imports System.Net
Imports System.Threading
Imports System.Web
Imports System.Web.Hosting

Public Module Host

    Sub Main(ByVal args() As String)
        Dim appDir As String = Path.GetDirectoryName(Path.GetDirectoryName(GetType(Host).Assembly.Location))
        Dim port As String
        If args.Length > 0 Then
            port = args(0)
        Else
            Dim cfg As New Xml.XmlDocument
            cfg.Load(Path.Combine(appDir, "Web.config"))
            port = cfg.SelectSingleNode("//appSettings/add[@key='Port']/@value").Value
        End If
        Dim app As AspHost = CType(ApplicationHost.CreateApplicationHost(GetType(AspHost), "/LanreVex", appDir), AspHost)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/LanreVex/")
        listener.Prefixes.Add("http://localhost:" & port & "/LanreVex/")
        listener.Start()
        Console.WriteLine("LanreVex web service listening on http://127.0.0.1:" & port & "/LanreVex/LanreVexWebServices.asmx")
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            ThreadPool.QueueUserWorkItem(Sub() Serve(app, ctx))
        Loop
    End Sub

    Private Sub Serve(ByVal app As AspHost, ByVal ctx As HttpListenerContext)
        Try
            Dim req As HttpListenerRequest = ctx.Request
            Dim body As New MemoryStream
            req.InputStream.CopyTo(body)
            Dim headers As New List(Of String)
            For Each name As String In req.Headers.AllKeys
                headers.Add(name)
                headers.Add(req.Headers(name))
            Next
            Dim page As String = req.Url.AbsolutePath.Substring("/LanreVex/".Length)
            Dim query As String = req.Url.Query.TrimStart("?"c)
            Dim status As Integer, contentType As String = Nothing
            Dim reply() As Byte = app.Process(req.HttpMethod, page, query, headers.ToArray, body.ToArray, status, contentType)
            ctx.Response.StatusCode = status
            ' One request a connection: Mono's HttpListener drops a kept-alive connection after 15 idle seconds, which
            ' races a client reusing it ("Connection reset by peer").
            ctx.Response.KeepAlive = False
            If contentType IsNot Nothing Then ctx.Response.ContentType = contentType
            ctx.Response.OutputStream.Write(reply, 0, reply.Length)
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
            Try
                ctx.Response.StatusCode = 500
            Catch ' the reply had begun when it failed (the client gone): the connection is dropped below
            End Try
        Finally
            Try
                ctx.Response.Close()
            Catch
                ctx.Response.Abort()
            End Try
        End Try
    End Sub

End Module

''' <summary>Lives in the ASP.NET application domain and runs one request there.</summary>
Public Class AspHost
    Inherits MarshalByRefObject

    Public Function Process(ByVal verb As String, ByVal page As String, ByVal query As String, ByVal headers() As String, ByVal body() As Byte,
                            ByRef status As Integer, ByRef contentType As String) As Byte()
        Dim wr As New ListenerWorkerRequest(page, query, verb, headers, body)
        HttpRuntime.ProcessRequest(wr)
        wr.Finished.WaitOne()
        status = wr.Status
        contentType = wr.ContentType
        Return wr.Output.ToArray
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

End Class

''' <summary>The request as HttpListener received it, and the reply ASP.NET writes.</summary>
Public Class ListenerWorkerRequest
    Inherits SimpleWorkerRequest

    Private ReadOnly m_Verb As String
    Private ReadOnly m_Headers() As String
    Private ReadOnly m_Body() As Byte
    Public ReadOnly Output As New MemoryStream
    Public ReadOnly Finished As New ManualResetEvent(False)
    Public Status As Integer = 200
    Public ContentType As String

    Public Sub New(ByVal page As String, ByVal query As String, ByVal verb As String, ByVal headers() As String, ByVal body() As Byte)
        MyBase.New(page, query, New StringWriter)
        m_Verb = verb
        m_Headers = headers
        m_Body = body
    End Sub

    Private Function Header(ByVal name As String) As String
        For i As Integer = 0 To m_Headers.Length - 2 Step 2
            If String.Equals(m_Headers(i), name, StringComparison.OrdinalIgnoreCase) Then Return m_Headers(i + 1)
        Next
        Return Nothing
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return m_Verb
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Return Header(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
        Return Header(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim list As New List(Of String())
        For i As Integer = 0 To m_Headers.Length - 2 Step 2
            If GetKnownRequestHeaderIndex(m_Headers(i)) < 0 Then list.Add(New String() {m_Headers(i), m_Headers(i + 1)})
        Next
        Return list.ToArray
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return m_Body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        Status = statusCode
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        If index = HeaderContentType Then ContentType = value
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
        Output.Write(data, 0, length)
    End Sub

    Public Overrides Sub EndOfRequest()
        Finished.Set()
    End Sub

End Class
