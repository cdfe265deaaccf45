Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' The parameters check of a run from 011's job control: 028's GetParametersForm (XDoc's ParametersInterface to its
' caller) shows the job's parameters; OK saves them as confirmed and the run goes on, Cancel stops it.
<Collection("server")>
Public Class ParametersTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    <Fact>
    Public Sub JobWithParameters_RunsWithTheValuesConfirmed_AndNotWhenCancelled()
        Dim name As String = "Params" & Now.ToString("HHmmssfff")
        Dim seen As String = Path.Combine(Path.GetTempPath(), name & ".seen")
        Dim shown As New List(Of String)
        Dim button As String = "Cancel"
        Dim p As New Program With {.Confirm = True}
        p.Answer("GetParametersForm", Function(f) Program.Ctl(Of UltraGrid)(f, "ug").Rows.Count > 0,
                 Sub(f)
                     Dim row As UltraGridRow = Program.Ctl(Of UltraGrid)(f, "ug").Rows(0)
                     shown.Add(row.Cells("NAME").Text & "=" & row.Cells("VALUE").Text)
                     row.Cells("VALUE").Value = "South"
                     Program.FindButton(f, button).PerformClick()
                 End Sub)
        Try
            Dim jc As CRClient.JobControlForm = p.BuildJob(S.Port, name, "cat " & name & "Param.crf >> " & seen)
            Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SharedDomain", "Jobs", "crj_" & name, name & "Param.crf")
            Assert.True(New CRAdmin.CRAdmin.CRParameterFunctions(file, 3).AddParameter("Region", "North"))

            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            button = "OK"
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() IO.File.Exists(seen) AndAlso IO.File.ReadAllText(seen).Contains("South"), 60))
            Assert.Equal({"Region=North", "Region=North"}, shown)
            Assert.DoesNotContain("North", IO.File.ReadAllText(seen))    ' the cancelled run never ran
        Finally
            p.Stop()
            IO.File.Delete(seen)
        End Try
    End Sub
End Class
