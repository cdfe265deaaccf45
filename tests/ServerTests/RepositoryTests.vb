Imports System.IO
Imports BeldeTia.LorsaBex
Imports PelreTo.PririRia
Imports VersionManager.Versioning
Imports Xunit

''' <summary>A compiled job's versions, package, search and documentation, asked as the designer/admin client (011) asks.</summary>
<Collection("server")>
Public Class RepositoryTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Function DesignFile(ByVal Job As String) As String
        Dim c As VISServer = S.Connect()
        Try
            Return c.GetJobsPath("SharedDomain") & "\" & Job & ".xml"
        Finally
            c.Close()
        End Try
    End Function

    <Fact>
    Public Sub VersionIsCreatedListedAndRolledBack()
        Dim design As String = DesignFile(JobControlTests.PauseJob(S))
        Dim onDisk As String = design.Replace("\", "/")
        Dim ask As New CRSimpleMessage(design) With {.UDF1 = "SharedDomain"}
        Dim made = CType(S.Ask("ADMIN_CREATEVERSION", ask, "PROCESSCREATENEWVERSION"), VersionFiles)
        Dim mine As VersionFile = made.Cast(Of VersionFile).First(Function(v) v.OriginalFullPath = design)
        Dim original As String = File.ReadAllText(onDisk)
        File.WriteAllText(onDisk, "changed")
        Try
            Dim listed = CType(S.Ask("ADMIN_REQUESTVERSIONLIST", ask, "PROCESSREQUESTVERSIONLIST"), VersionFiles)
            Assert.Contains(mine.VersionGroupStamp, listed.Cast(Of VersionFile).Select(Function(v) v.VersionGroupStamp))
            ask.UDF2 = mine.VersionGroupStamp
            Dim errors = CType(S.Ask("ADMIN_ROLLBACKVERSION", ask, "PROCESSROLLBACKVERSION"), ArrayList)
            Assert.Empty(errors)
            Assert.Equal(original, File.ReadAllText(onDisk))
        Finally
            File.WriteAllText(onDisk, original)
        End Try
    End Sub

    ''' <summary>A compiled job packaged (030) and unpacked under another name runs there, and is deleted.</summary>
    <Fact>
    Public Sub PackagedJobUnpacksUnderAnotherNameAndRuns()
        Dim job As String = JobControlTests.PauseJob(S)
        Dim c As VISServer = S.Connect()
        Try
            Dim exe As String = c.GetJobsPath("SharedDomain") & "\crj_" & job & "\" & job & ".exe"
            Dim ask As New CRSimpleMessage(exe) With {.UDF1 = "SharedDomain", .UDF2 = job}
            Dim pkg = CType(S.Ask("FILEIO_PACKAGEJOB", ask, "PROCESSPACKAGEDFILE"), CRFilePackager.VISPackages.VISFilePackageTransport)
            pkg.SelectedJobPath = exe.Replace("crj_" & job, "crj_Copy")
            pkg.SelectedAppDomain = "SharedDomain"
            pkg.SelectedJobName = "Copy"
            Assert.Equal("OK", CType(S.Ask("FILEIO_UNPACKAGEJOB", pkg, "PROCESSUNPACKAGEDFILE"), CRSimpleMessage).Message)
            Assert.True(File.Exists(DesignFile("Copy").Replace("\", "/")))
            Assert.True(c.RunJob("Copy", "SharedDomain"))
            JobControlTests.WaitFor(c, "Copy", "Finished")

            ' 011's job control deletes it: the job's files, folder and status go.
            Dim gone As New CRSimpleMessage(pkg.SelectedJobPath) With {.UDF1 = "SharedDomain", .UDF2 = "Copy"}
            Assert.Equal("OK", CType(S.Ask("ADMIN_DELETEJOB", gone, "PROCESSDELETEJOBRETURN"), CRSimpleMessage).Message)
            Assert.False(File.Exists(DesignFile("Copy").Replace("\", "/")))
            Assert.DoesNotContain("Copy", c.GetJobs("SharedDomain").Cast(Of JobStatus).Select(Function(j) j.JobName))
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>011's job search over a domain's designs, and the documentation of a list of jobs.</summary>
    <Fact>
    Public Sub JobsAreSearchedAndDocumented()
        Dim job As String = JobControlTests.PauseJob(S)
        Dim c As VISServer = S.Connect()
        Dim domain As ApplicationDomain = c.GetAppDomains().Cast(Of ApplicationDomain).First(Function(d) d.ApplicationDomainName = "SharedDomain")
        c.Close()
        Dim search As New CRSimpleMessage("/bin/sleep") With {.UDF1 = domain.FilePath.TrimEnd("\"c) & "\SharedDomain\", .UDF2 = "False", .UDF3 = "FULL"}
        Dim found = CType(S.Ask("FILEIO_SEARCHJOBS", search, "PROCESSGETSEARCHRESULTS"), DataTable)
        Dim hits = found.Rows.Cast(Of DataRow).Select(Function(r) r("JobName").ToString & "|" & r("Property").ToString).Distinct
        Assert.Equal({job & "|Pause.Command"}, hits)

        Dim ask As New DocumentationRequestReturn With {.DocumentationMethod = "LISTOFJOBS", .ListOfJobs = {job}, .AppDomainName = "SharedDomain", .CurrentUserName = "administrator"}
        Dim doc = CType(S.Ask("ADMIN_BUILDDOCUMENTATION", ask, "PROCESSBUILDDOCUMENTATION"), DocumentationRequestReturn)
        Dim html As String = Text.Encoding.UTF8.GetString(doc.ReturnMemoryStream.ToArray)
        Assert.Contains("/bin/sleep", html)
        Assert.Contains("Echo", html)
    End Sub

    ''' <summary>022's job tree of a domain: its folders and jobs, after a ping.</summary>
    <Fact>
    Public Sub JobTreeShowsTheDomainsFoldersAndJobs()
        Dim job As String = JobControlTests.PauseJob(S)
        Dim c As VISServer = S.Connect()
        Dim folder As String = "Sub" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Try
            Assert.Equal("OK", c.PingTest(False, 5))
            Dim made As New CRSimpleMessage("CREATEDIR") With {.UDF1 = c.GetJobsPath("SharedDomain") & "\" & folder}
            Assert.Equal("OK", CType(S.Ask("FILEIO_CREATEDIRECTORY", made, "FILEIO_DIRECTORYCREATED"), CRSimpleMessage).Message)
            Dim names = c.GetJobTreeNodes("SharedDomain", False).Nodes.Cast(Of Windows.Forms.TreeNode).Select(Function(n) n.Text).ToList
            Assert.Contains(job, names)
            Assert.Contains(folder, names)
            Dim folders = c.GetJobTreeNodes("SharedDomain", True).Nodes.Cast(Of Windows.Forms.TreeNode).Select(Function(n) n.Text).ToList
            Assert.Contains(folder, folders)
            Assert.DoesNotContain(job, folders)
        Finally
            c.Close()
            Directory.Delete(S.Base & "/SharedDomain/Jobs/" & folder, True)
        End Try
    End Sub

    ''' <summary>A job moved into a folder of its domain takes its files along and runs from there.</summary>
    <Fact>
    Public Sub JobMovesIntoAFolderAndRunsThere()
        Dim d As New XDoc.CRDocument.XDocument With {.DesignName = "Mover", .AppDomain = "SharedDomain", .JobType = XDoc.CRDocument.XDocument.JobTypes.SequenceJob}
        CType(d.AddCRObjectIcon(Nothing, Nothing, False, "EXEC", 40, 20), XDoc.CRDocument.ExecCRObjectIcon).Command = "/bin/true"
        Dim c As VISServer = S.Connect()
        Dim jobs As String = c.GetJobsPath("SharedDomain") & "\"
        Dim folder As String = jobs & "Moved" & Guid.NewGuid.ToString("N").Substring(0, 6) & "\"
        Try
            JobControlTests.SaveAndCompile(S, jobs, d)
            Directory.CreateDirectory(folder.Replace("\", "/"))
            Dim move As New CRSimpleMessage(jobs & "crj_Mover\Mover.exe") With {.UDF1 = "SharedDomain", .UDF2 = "Mover", .UDF3 = folder}
            Assert.Equal("OK", CType(S.Ask("ADMIN_MOVEJOB", move, "PROCESSMOVEJOB"), CRSimpleMessage).Message)
            Assert.False(File.Exists((jobs & "Mover.xml").Replace("\", "/")))
            Assert.True(File.Exists((folder & "crj_Mover\Mover.exe").Replace("\", "/")))
            Assert.True(c.RunJob("Mover", "SharedDomain"))
            JobControlTests.WaitFor(c, "Mover", "Finished")
        Finally
            c.Close()
            Dim gone As New CRSimpleMessage(folder & "crj_Mover\Mover.exe") With {.UDF1 = "SharedDomain", .UDF2 = "Mover"}
            S.Ask("ADMIN_DELETEJOB", gone, "PROCESSDELETEJOBRETURN")
            Directory.Delete(folder.Replace("\", "/"), True)
        End Try
    End Sub

    ''' <summary>A job designed in a folder whose name holds a dot is built under its own name and runs.</summary>
    <Fact>
    Public Sub JobInAFolderWithADotInItsPathBuildsAndRuns()
        Dim d As New XDoc.CRDocument.XDocument With {.DesignName = "Dotted", .AppDomain = "SharedDomain", .JobType = XDoc.CRDocument.XDocument.JobTypes.SequenceJob}
        CType(d.AddCRObjectIcon(Nothing, Nothing, False, "EXEC", 40, 20), XDoc.CRDocument.ExecCRObjectIcon).Command = "/bin/true"
        Dim c As VISServer = S.Connect()
        Dim folder As String = c.GetJobsPath("SharedDomain") & "\suite.v" & Guid.NewGuid.ToString("N").Substring(0, 6) & "\"
        Try
            Directory.CreateDirectory(folder.Replace("\", "/"))
            JobControlTests.SaveAndCompile(S, folder, d)
            Assert.True(File.Exists((folder & "crj_Dotted\Dotted.exe").Replace("\", "/")))
            Assert.True(c.RunJob("Dotted", "SharedDomain"))
            JobControlTests.WaitFor(c, "Dotted", "Finished")
        Finally
            c.Close()
            Dim gone As New CRSimpleMessage(folder & "crj_Dotted\Dotted.exe") With {.UDF1 = "SharedDomain", .UDF2 = "Dotted"}
            S.Ask("ADMIN_DELETEJOB", gone, "PROCESSDELETEJOBRETURN")
            Directory.Delete(folder.Replace("\", "/"), True)
        End Try
    End Sub
End Class
