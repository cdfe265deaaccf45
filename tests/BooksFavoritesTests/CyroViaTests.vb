Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

' 016: the recent-jobs list and the message panel, which fetches its lines through its SOAP proxy
' from the URL in its setting (here a loopback listener that answers as the service would).
Public Class CyroViaTests

    <Fact>
    Public Sub MRU_KeepsTenNewestFirstAndSurvivesSaveAndLoad()
        Dim mru As New CyroVia.MRU
        For i As Integer = 1 To 11
            mru.Push("job" & i, i, "\World\job" & i & ".qry", "QUERY")
        Next
        mru.Push("job5", 99, "\elsewhere", "WORLD")
        mru.Remove(10, "QUERY")

        Dim ms As New MemoryStream
        Dim bf As New BinaryFormatter
        bf.Serialize(ms, mru)
        ms.Position = 0
        Dim back As CyroVia.MRU = CType(bf.Deserialize(ms), CyroVia.MRU)

        Assert.Equal("job11", back.PrevJob1Name)
        Assert.Equal("job9", back.PrevJob2Name)
        Assert.Equal(9, back.PrevJob2Id)
        Assert.Equal("\World\job9.qry", back.PrevJob2ServerPath)
        Assert.Equal("job3", back.PrevJob8Name)
        Assert.Equal(5, back.PrevJob6Id)
        Assert.Equal("<empty>", back.PrevJob10Name)
        Assert.Equal("job9", back.GetFileNameNoExt(back.PrevJob2ServerPath))
    End Sub

    <Fact>
    Public Sub MRU_RemoveNeedsIdAndTypeToMatch()
        Dim mru As New CyroVia.MRU
        mru.Push("a", 1, "", "QUERY")
        mru.Push("b", 1, "", "WORLD")
        mru.Remove(1, "QUERY")
        Assert.Equal("b", mru.PrevJob1Name)
        Assert.Equal("<empty>", mru.PrevJob2Name)
    End Sub

    <Fact>
    Public Sub Messages_FetchedThroughProxyFromSettingUrl_OneMessagePerCompleteLine()
        Using svc As New MessageService("a1|b1|c1", "two|fields", Nothing, "a2|b2|c2|extra")
            Dim panel As New CyroVia.ELDENIAMessages("QueryDesigner", "LIVE")
            panel.LoadAsync()
            Dim box As Control = panel.Controls.Find("pContainer", False)(0)
            WaitFor(Function() box.Controls.Count >= 2)

            Assert.Equal("QueryDesigner", svc.AppId)
            Assert.Equal("LIVE", svc.LiveOrTrial)
            Assert.Equal(2, box.Controls.Count)
            ' The last line received is docked first, so it stands at the top.
            Assert.Equal("a2", LabelTexts(box.Controls(1))(0))
            Assert.Equal(New String() {"a1", "b1", "c1"}, LabelTexts(box.Controls(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Messages_ServiceFaultOrMissingAppIdShowNothing()
        Using svc As New MessageService()
            svc.Fault = True
            Dim panel As New CyroVia.ELDENIAMessages("QueryDesigner", "TRIAL")
            panel.LoadAsync()
            WaitFor(Function() svc.Requests = 1)
            Dim quiet As New CyroVia.ELDENIAMessages()
            quiet.LiveOrTrial = "LIVE"
            quiet.LoadAsync()
            WaitFor(Function() False, 1000)
            Assert.Equal(1, svc.Requests)
            Assert.Equal(0, panel.Controls.Find("pContainer", False)(0).Controls.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Screenshot_OfAWindowShowsItAndScalesToQuadrantSize()
        Dim frm As New Form
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = New Drawing.Point(40, 30)
        frm.ClientSize = New Drawing.Size(300, 200)
        Dim pnl As New Panel
        pnl.SetBounds(20, 10, 120, 80)
        pnl.BackColor = Drawing.Color.Red
        frm.Controls.Add(pnl)
        frm.Show()
        WaitFor(Function() False, 500)

        Dim shot As New CyroVia.ScreenshotGenerator
        shot.Window = pnl.Handle
        Dim bmp As Drawing.Bitmap = shot.Capture()
        frm.Close()
        Assert.Equal(New Drawing.Size(120, 80), bmp.Size)
        Assert.Equal(Drawing.Color.Red.ToArgb(), bmp.GetPixel(60, 40).ToArgb())
        Assert.Equal(New Drawing.Size(388, 231), shot.ResizeBitmapLargeQuadrant(bmp).Size)
    End Sub

    Private Shared Function LabelTexts(ByVal msg As Control) As String()
        ' Labels are docked top, so the first field is the last control added.
        Dim texts As New List(Of String)
        For i As Integer = msg.Controls.Count - 1 To 0 Step -1
            texts.Add(msg.Controls(i).Text)
        Next
        Return texts.ToArray()
    End Function

    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Loopback stand-in for the message web service, answering the proxy's SOAP 1.1 call with the
    ''' lines given; the proxy's URL setting is pointed at it while it lives.
    ''' </summary>
    Private Class MessageService
        Implements IDisposable
        Private Const NS As String = "http://tempuri.org/ELDENIAMessages/ELDENIAMessageClass"
        Private ReadOnly m_Listener As New HttpListener
        Private ReadOnly m_Lines As String()
        Public AppId As String
        Public LiveOrTrial As String
        Public Fault As Boolean
        Public Requests As Integer

        Public Sub New(ByVal ParamArray lines As String())
            m_Lines = lines
            Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            m_Listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            m_Listener.Start()
            m_Listener.BeginGetContext(AddressOf Answer, Nothing)
            Settings()("CyroVia_ELDENIAMessagesWebService_ELDENIAMessageClass") = "http://127.0.0.1:" & port & "/ELDENIAMessages/ELDENIAMessagesService.asmx"
        End Sub

        Private Shared Function Settings() As System.Configuration.SettingsBase
            Dim t As Type = GetType(CyroVia.ELDENIAMessages).Assembly.GetType("CyroVia.My.MySettings")
            Return CType(t.GetProperty("Default").GetValue(Nothing, Nothing), System.Configuration.SettingsBase)
        End Function

        Private Sub Answer(ByVal ar As IAsyncResult)
            Dim ctx As HttpListenerContext
            Try
                ctx = m_Listener.EndGetContext(ar)
            Catch ex As Exception
                Return
            End Try
            Dim req As XElement = XElement.Load(ctx.Request.InputStream)
            Dim call1 As XElement = req.Descendants(XName.Get("ELDENIAMessages", NS)).First()
            AppId = call1.Element(XName.Get("AppId", NS)).Value
            LiveOrTrial = call1.Element(XName.Get("LiveOrTrial", NS)).Value
            Dim body As String
            If Fault Then
                ctx.Response.StatusCode = 500
                body = "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>down</faultstring></soap:Fault>"
            Else
                Dim sb As New StringBuilder
                For Each line As String In m_Lines
                    If line Is Nothing Then
                        sb.Append("<anyType xsi:nil=""true"" />")
                    Else
                        sb.Append("<anyType xsi:type=""xsd:string"">" & line & "</anyType>")
                    End If
                Next
                body = "<ELDENIAMessagesResponse xmlns=""" & NS & """><ELDENIAMessagesResult>" & sb.ToString() & "</ELDENIAMessagesResult></ELDENIAMessagesResponse>"
            End If
            Dim bytes As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><soap:Body>" & body & "</soap:Body></soap:Envelope>")
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
            Threading.Interlocked.Increment(Requests)
            m_Listener.BeginGetContext(AddressOf Answer, Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Listener.Close()
        End Sub
    End Class
End Class
