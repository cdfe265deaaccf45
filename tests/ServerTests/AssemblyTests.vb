Imports CRAdmin.CRAdmin
Imports CREvaluator.CREvaluationCode
Imports PelreTo.PririRia
Imports Xunit

''' <summary>The server's assembly list and its evaluation of a code-store function (008) against test data.</summary>
<Collection("server")>
Public Class AssemblyTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Shared Function Inputs(ByVal Code As String, ParamArray Tests As Integer()) As CREvalInputs
        Dim ei As New CREvaluatorInterface With {.FunctionName = "Twice", .ReturnType = "Integer", .Code = Code}
        ei.AddParameter("x", "Integer")
        Dim data As New CREvalTestDataCollection
        For Each t As Integer In Tests
            Dim row As New CREvalParamCollection
            row.Add(New CREvalParam With {.ParameterName = "x", .ParameterType = "Integer", .TestValue = t})
            data.Add(row)
        Next
        Return New CREvalInputs With {.EvalInterface = ei, .TestCollection = data}
    End Function

    <Fact>
    Public Sub FunctionIsEvaluatedOnEachTestRowOrItsCompileErrorsComeBack()
        Dim reply = CType(S.Ask("ADMIN_EVALUATEEVALCODE", Inputs("Return x * 2", 21, 5), "PROCESSEVALUATEEVALCODE"), CRSimpleMessage)
        Dim done = CType(reply.Obj, CREvalInputs)
        Assert.Equal({42, 10}, done.TestCollection.Cast(Of CREvalParamCollection).Select(Function(r) CInt(r.ReturnValue)).ToArray)

        reply = CType(S.Ask("ADMIN_COMPILEEVALCODE", Inputs("Return y * 2"), "PROCESSCOMPILEEVALCODE"), CRSimpleMessage)
        Dim cro = CType(reply.Obj, CompilationReturnObject)
        Assert.Equal("ERROR", cro.Status)
        Assert.Contains(cro.CompileErrors.Cast(Of CRCompilerError), Function(e) e.ErrorText.Contains("'y'"))
    End Sub

    ''' <summary>011's job designer asks the server to add the MySQL provider's assembly; the admin saves the list back.</summary>
    <Fact>
    Public Sub AssembliesAreConfiguredForAProviderListedAndSaved()
        Dim before = CType(S.Ask("ADMIN_REQUESTASSEMBLIES", Nothing, "PROCESSASSEMBLIES"), CRAssemblyCollection)
        Try
            Dim configured = CType(S.Ask("ADMIN_CONFIGUREASSEMBLIES", New CRSimpleMessage("MYSQL"), "PROCESSCONFIGUREASSEMBLIES"), CRAssemblyCollection)
            Assert.True(configured.DoesAssemblyExist("MySQL.Data"))
            Assert.True(CType(S.Ask("ADMIN_REQUESTASSEMBLIES", Nothing, "PROCESSASSEMBLIES"), CRAssemblyCollection).DoesAssemblyExist("MySQL.Data"))
        Finally
            Assert.Equal("OK", CType(S.Ask("ADMIN_SAVEASSEMBLIES", before, "PROCESSSAVEASSEMBLIES"), CRSimpleMessage).Message)
        End Try
        Dim after = CType(S.Ask("ADMIN_REQUESTASSEMBLIES", Nothing, "PROCESSASSEMBLIES"), CRAssemblyCollection)
        Assert.Equal(before.AssemblyCount, after.AssemblyCount)
        Assert.Equal(before.DoesAssemblyExist("MySQL.Data"), after.DoesAssemblyExist("MySQL.Data"))
    End Sub

    ''' <summary>The components the server offers are the global assembly cache's (Mono's gac folder), by display name.</summary>
    <Fact>
    Public Sub ComponentsAreTheGlobalAssemblyCache()
        Dim gac = CType(S.Ask("ADMIN_GETCOMPONENTS", Nothing, "PROCESSGETCOMPONENTS"), ArrayList).Cast(Of String).ToList
        Assert.Contains("System.Data, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", gac)
    End Sub

    ''' <summary>The server's extra Imports, saved by the admin, are in force in the code it compiles.</summary>
    <Fact>
    Public Sub SavedImportsAreInForceInEvaluatedCode()
        Dim before = CType(S.Ask("ADMIN_REQUESTIMPORTS", Nothing, "PROCESSIMPORTS"), CRImports)
        Dim code As String = "Return Regex.Matches(CStr(x), ""\d"").Count"
        Try
            Dim extra As New CRImports With {.VBImports = "Imports System.Text.RegularExpressions"}
            Assert.Equal("OK", CType(S.Ask("ADMIN_SAVEIMPORTS", extra, "PROCESSSAVEIMPORTS"), CRSimpleMessage).Message)
            Assert.Equal("Imports System.Text.RegularExpressions", CType(S.Ask("ADMIN_REQUESTIMPORTS", Nothing, "PROCESSIMPORTS"), CRImports).VBImports)
            Assert.Equal("OK", CType(CType(S.Ask("ADMIN_COMPILEEVALCODE", Inputs(code), "PROCESSCOMPILEEVALCODE"), CRSimpleMessage).Obj, CompilationReturnObject).Status)
        Finally
            S.Ask("ADMIN_SAVEIMPORTS", before, "PROCESSSAVEIMPORTS")
        End Try
        Assert.Equal("ERROR", CType(CType(S.Ask("ADMIN_COMPILEEVALCODE", Inputs(code), "PROCESSCOMPILEEVALCODE"), CRSimpleMessage).Obj, CompilationReturnObject).Status)
    End Sub

    ''' <summary>A job folder's assemblies and control files come down as components; an assembly there is reflected.</summary>
    <Fact>
    Public Sub JobComponentsComeDownAndTheirTypesAreReflected()
        Dim job As String = JobControlTests.PauseJob(S)
        Dim c As BeldeTia.LorsaBex.VISServer = S.Connect()
        Dim folder As String = c.GetJobsPath("SharedDomain") & "\crj_" & job & "\"
        c.Close()
        Dim files = CType(S.Ask("FILEIO_DOWNLOADCOMPONENT", New CRSimpleMessage(folder), "PROCESSDOWNLOADCOMPONENT"), ArrayList).Cast(Of DownloadFileObject).ToList
        Assert.Contains(job & "Ctrl.crf", files.Select(Function(f) f.FileName))
        Dim zip As DownloadFileObject = files.Single(Function(f) f.FileName = "ICSharpCode.SharpZipLib.dll")
        Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(S.Base, "SharedDomain", "Jobs", "crj_" & job, zip.FileName)), zip.MemStream.ToArray)
        Assert.DoesNotContain(files, Function(f) f.FileName.EndsWith(".exe"))

        Dim reflected = CType(S.Ask("ADMIN_REFLECTASSEMBLY", New CRSimpleMessage(folder & zip.FileName), "PROCESSREFLECTASSEMBLY"), CRSimpleMessage)
        Assert.Equal("OK", reflected.Message)
        Dim info = CType(reflected.Obj, CRAssemblyInfo)
        Assert.Contains("ICSharpCode.SharpZipLib.Zip", info.NamespaceArray.Cast(Of String))
        Assert.Contains("ZipFile", info.TypesArray.Cast(Of String))
    End Sub
End Class
