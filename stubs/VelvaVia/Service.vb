' Stand-in for the licence activation web service VelvaVia (SOAP namespace http://tempuri.org/VelvaVia/VelvaVia) that
' 014's licence wizard calls through its proxy GarvaBex.WebReference.VelvaVia. It always refuses: TestConnectivity
' answers "OK" (the service is there), RegisterOnline answers an ERROR for every request, so no licence is activated
' through it; any other page answers empty (the wizard's internet check). It serves http://127.0.0.1:8085/Ws/VelvaVia.asmx,
' or the port given as the first argument, until it is stopped.
Imports System.Net
Imports System.Text

Module Service

    Private Const Ns As String = "http://tempuri.org/VelvaVia/VelvaVia"

    Sub Main(ByVal args() As String)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & If(args.Length > 0, args(0), "8085") & "/")
        listener.Start()
        Console.WriteLine("VelvaVia stand-in listening on " & listener.Prefixes(0))
        Do
            Dim c As HttpListenerContext = listener.GetContext()
            Dim action As String = If(c.Request.Headers("SOAPAction"), "").Trim(""""c)
            Dim body As String = ""
            c.Response.ContentType = "text/html"
            If action.EndsWith("/TestConnectivity") Then
                body = Reply("TestConnectivity", "OK")
            ElseIf action.EndsWith("/RegisterOnline") Then
                body = Reply("RegisterOnline", "ERROR: this activation service does not activate licences")
            End If
            If action <> "" Then c.Response.ContentType = "text/xml; charset=utf-8"
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(body)
            c.Response.ContentLength64 = bytes.Length
            c.Response.OutputStream.Write(bytes, 0, bytes.Length)
            c.Response.Close()
        Loop
    End Sub

    ''' <summary>The SOAP 1.1 response of a web method of the service's binding (document, literal, wrapped).</summary>
    Private Function Reply(ByVal method As String, ByVal result As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"">" &
               "<soap:Body><" & method & "Response xmlns=""" & Ns & """><" & method & "Result>" & System.Security.SecurityElement.Escape(result) &
               "</" & method & "Result></" & method & "Response></soap:Body></soap:Envelope>"
    End Function

End Module
