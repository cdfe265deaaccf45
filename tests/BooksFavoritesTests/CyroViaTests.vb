Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports Xunit

' 016: the recent-jobs list and the message panel, which fetches its lines through its SOAP proxy
' from the URL in its setting (here the messages stand-in, started by the fixture).
Public Class CyroViaTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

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
    Public Sub Messages_TheStandInsLinesForTheAppIdAsked_OneMessagePerCompleteLine()
        File.WriteAllLines(Path.Combine(S.Folder, "ELDENIAMessages.txt"), {"QueryDesigner|LIVE|a1|b1|c1",
            "QueryDesigner|LIVE|two|fields", "QueryDesigner|TRIAL|t1|t2|t3", "QueryDesigner|LIVE|a2|b2|c2|extra"})
        Dim box As Control = LoadMessages("QueryDesigner", "LIVE")
        Assert.Equal(2, box.Controls.Count)
        ' The last line received is docked first, so it stands at the top.
        Assert.Equal("a2", LabelTexts(box.Controls(1))(0))
        Assert.Equal(New String() {"a1", "b1", "c1"}, LabelTexts(box.Controls(0)))
        Assert.Equal(0, LoadMessages("Other", "LIVE").Controls.Count)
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

        Dim shot As New CyroVia.ScreenshotGenerator
        shot.Window = pnl.Handle
        Dim bmp As Drawing.Bitmap = Nothing
        ' Captured again until the window is on the screen, above the windows of the other test hosts on the same display
        ' (under load, it is painted late).
        WaitFor(Function()
                    frm.BringToFront()
                    bmp = shot.Capture()
                    Return bmp.Size = New Drawing.Size(120, 80) AndAlso bmp.GetPixel(60, 40).ToArgb() = Drawing.Color.Red.ToArgb()
                End Function)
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

    ''' <summary>A panel for the AppId and LiveOrTrial given, its setting pointed at the stand-in, loaded; its message box.</summary>
    Private Function LoadMessages(ByVal appId As String, ByVal liveOrTrial As String) As Control
        Dim t As Type = GetType(CyroVia.ELDENIAMessages).Assembly.GetType("CyroVia.My.MySettings")
        Dim settings As System.Configuration.SettingsBase = CType(t.GetProperty("Default").GetValue(Nothing, Nothing), System.Configuration.SettingsBase)
        settings("CyroVia_ELDENIAMessagesWebService_ELDENIAMessageClass") = S.Url.Replace("LanreVexWebServices.asmx", "ELDENIAMessagesService.asmx")
        Dim panel As New CyroVia.ELDENIAMessages(appId, liveOrTrial)
        Dim bw As System.ComponentModel.BackgroundWorker = CType(GetType(CyroVia.ELDENIAMessages).GetProperty("bw", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(panel, Nothing), System.ComponentModel.BackgroundWorker)
        Dim done As Boolean = False
        AddHandler bw.RunWorkerCompleted, Sub() done = True
        ' The worker completes on a pool thread: Mono's Windows Forms context posts to the thread that first used
        ' Windows Forms in this test run, which no one pumps here.
        Dim ui As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New Threading.SynchronizationContext)
        panel.LoadAsync()
        Threading.SynchronizationContext.SetSynchronizationContext(ui)
        WaitFor(Function() done)
        Return panel.Controls.Find("pContainer", False)(0)
    End Function
End Class
