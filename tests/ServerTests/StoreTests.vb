Imports System.IO
Imports BeldeTia.LorsaBex
Imports CRAdmin.CRAdmin
Imports CREvaluator.CREvaluationCode
Imports PelreTo.PririRia
Imports Xunit

''' <summary>The server's code store and a job's parameters.</summary>
<Collection("server")>
Public Class StoreTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Function Functions(ByVal Reply As Object) As Dictionary(Of String, String)
        Return CType(Reply, CRCodeStoreItems).Cast(Of CREvaluatorInterface).ToDictionary(Function(f) f.FunctionName, Function(f) f.Code)
    End Function

    <Fact>
    Public Sub CodeStoreFunctionIsAddedEditedAndDeleted()
        Dim name As String = "Twice" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim f As New CREvaluatorInterface With {.FunctionName = name, .ReturnType = "Integer", .Code = "Return x * 2"}
        f.AddParameter("x", "Integer")
        Assert.Equal("Return x * 2", Functions(S.Ask("ADMIN_ADDCODESTOREITEM", f, "PROCESSCODESTORELIST"))(name))
        f.Code = "Return x + x"
        Assert.Equal("Return x + x", Functions(S.Ask("ADMIN_EDITCODESTOREITEM", f, "PROCESSCODESTORELIST"))(name))
        Assert.Equal("Return x + x", Functions(S.Ask("ADMIN_REQUESTCODESTORELIST", Nothing, "PROCESSCODESTORELIST"))(name))
        Assert.False(Functions(S.Ask("ADMIN_DELETECODESTOREITEM", f, "PROCESSCODESTORELIST")).ContainsKey(name))
    End Sub

    ''' <summary>
    ''' A compiled job's parameters set and cleared through 022, saved as the parameters form saves them, and read with the
    ''' domain's system parameters (Parameters\&lt;domain&gt;.xml beside the server) joined in.
    ''' </summary>
    <Fact>
    Public Sub JobParametersAreSetSavedJoinedWithTheDomainsAndCleared()
        Dim job As String = JobControlTests.PauseJob(S)
        Dim c As VISServer = S.Connect()
        Dim system As String = Path.Combine(S.Base, "Parameters", "SharedDomain.xml")
        Try
            Assert.True(c.SetParameterValue(job, "SharedDomain", "Region", "North"))
            Assert.Equal({"Region=North"}, c.GetParameters(job, "SharedDomain").Cast(Of Parameter).Select(Function(p) p.pName & "=" & p.pValue).ToArray)

            Dim world As New CRJobWorld(job, c.GetJobStatus(job, "SharedDomain").JobPath, "SharedDomain", S.Base & "\")
            Dim saved As New CRParametersCollection
            saved.Add(New CRParameter("Region", "South"))
            saved.Add(New CRParameter("Year", "2024"))
            Assert.Equal("OK", CType(S.Ask("ADMIN_SAVEJOBPARAMETERS", New CRSimpleMessage(world.ParameterFileName) With {.Obj = saved}, "PROCESSSAVEJOBPARAMETERS"), CRSimpleMessage).Message)
            Dim sys As New CRParameterFunctions(system, 3)
            sys.AddParameter("Year", "1999")
            sys.AddParameter("Company", "ACME")
            sys.Cleanup()
            Dim all = CType(S.Ask("ADMIN_REQUESTALLPARAMETERS", New CRSimpleMessage(world.ParameterFileName) With {.UDF1 = "SharedDomain"}, "PROCESSALLJOBPARAMETERS"), CRParametersCollection)
            Assert.Equal({"Company=ACME", "Region=South", "Year=2024"}, all.Cast(Of CRParameter).Select(Function(p) p.pName & "=" & p.pValue).OrderBy(Function(p) p).ToArray)

            Assert.True(c.ClearParameters(job, "SharedDomain"))
            Assert.Empty(c.GetParameters(job, "SharedDomain"))
        Finally
            File.Delete(system)
            c.Close()
        End Try
    End Sub
End Class
