Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 035's window against the server. 035 connects on the server's default port, 7570, so the server is moved there from
''' 020's window (port saved, stopped, run) for the test, and back after it.
''' </summary>
<Collection("server")>
Public Class VBJobControlTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Sub MoveServerTo(ByVal Port As Integer)
        S.Field(Of TextBox)("txtPort").Text = Port.ToString
        S.Click("btnSave")
        S.Click("lblStop")
        S.Click("lblRun")
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal Name As String) As T
        Return CType(f.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), T)
    End Function

    <Fact>
    Public Sub ConnectsListsRunsStopsResetsAndShowsLogAndStatistics()
        Dim job As String = JobControlTests.PauseJob(S)
        MoveServerTo(7570)
        Dim f As New VBJobControl.Form1
        Try
            f.Show()
            Application.DoEvents()
            Ctl(Of TextBox)(f, "txtServer").Text = "127.0.0.1"
            Ctl(Of TextBox)(f, "txtPassword").Text = "manager"
            Ctl(Of Button)(f, "btnConnect").PerformClick()
            Assert.Equal("Connected", Ctl(Of Label)(f, "lblStatus").Text)
            Assert.Equal("SharedDomain", Ctl(Of ComboBox)(f, "cboAppDomains").Text)
            Dim grid As DataGrid = Ctl(Of DataGrid)(f, "grdViewer")
            Dim table = Function() CType(grid.DataSource, DataTable)
            ' The job's row picked in the jobs list, and its status as the list shows it after View Jobs.
            Dim status = Function() As String
                             Ctl(Of Button)(f, "btnRefresh").PerformClick()
                             Dim row As DataRow = table().Rows.Cast(Of DataRow).First(Function(r) CStr(r("JobName")) = job)
                             grid.CurrentRowIndex = table().Rows.IndexOf(row)
                             Return CStr(row("Status"))
                         End Function
            Dim waitFor = Sub(wanted As String)
                              For i As Integer = 1 To 120
                                  If status() = wanted Then Exit Sub
                                  Threading.Thread.Sleep(500)
                              Next
                              Assert.Equal(wanted, status())
                          End Sub
            Assert.Equal("Jobs", table().TableName)
            status()

            Ctl(Of Button)(f, "btnRun").PerformClick()
            Threading.Thread.Sleep(500)
            Ctl(Of Button)(f, "btnStop").PerformClick()
            waitFor("Stopped")
            Ctl(Of Button)(f, "btnReset").PerformClick()
            waitFor("Ready")
            Ctl(Of Button)(f, "btnRun").PerformClick()
            waitFor("Finished")

            Ctl(Of Button)(f, "btnViewLog").PerformClick()
            Assert.Equal("Log", table().TableName)
            Assert.Contains("Job " & job & " finished", table().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Message"))))
            Ctl(Of Button)(f, "btnViewStatistics").PerformClick()
            Assert.Equal("Statistics", table().TableName)
            Assert.Contains(job, table().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("JobName"))))
            Ctl(Of Button)(f, "btnDisconnect").PerformClick()
            Assert.Equal("Disconnected", Ctl(Of Label)(f, "lblStatus").Text)
        Finally
            f.Dispose()
            MoveServerTo(S.Port)
        End Try
    End Sub
End Class
