Imports System.IO
Imports System.Data.SQLite
Imports XDoc.CRDocument
Imports Xunit

''' <summary>Job designs as the designer saves them and the server compiles, runs, searches and documents them.</summary>
Public Class JobDesignTests

    Private Shared Function SqlDesign(ByVal Name As String, ByVal Db As String, ByVal Marker As String) As XDocument
        Dim d As New XDocument With {.DesignName = Name, .AppDomain = JobFolder.Domain, .JobType = XDocument.JobTypes.SequenceJob}
        ' The last step sits highest on the canvas: the connectors, not the positions, give the order.
        Dim last = JobFolder.AddStep(Of RunSQLCRObjectIcon)(d, "RUNSQL", "Add second row", 40, 20)
        Dim first = JobFolder.AddStep(Of RunSQLCRObjectIcon)(d, "RUNSQL", "Create table", 40, 200)
        Dim prog = JobFolder.AddStep(Of ExecCRObjectIcon)(d, "EXEC", "Write marker", 40, 400)
        first.ConnectString = "Data Source=" & Db
        first.SQL = "CREATE TABLE orders (id INTEGER, note TEXT);" & vbCrLf & "INSERT INTO orders VALUES (1, 'first; with semicolon')"
        prog.Command = "/bin/sh"
        prog.CommandLineArguments = "-c ""echo ran > '" & Marker & "'"""
        last.ConnectString = first.ConnectString
        last.SQL = "INSERT INTO orders SELECT 2, 'marker seen' WHERE " & "1 = 1"
        d.AddConnector(first, prog)
        d.AddConnector(prog, last)
        Return d
    End Function

    Private Shared Function Rows(ByVal Db As String, ByVal Sql As String) As List(Of String)
        Dim list As New List(Of String)
        Using c As New SQLiteConnection("Data Source=" & Db), cmd As New SQLiteCommand(Sql, c)
            c.Open()
            Using r = cmd.ExecuteReader
                While r.Read
                    list.Add(r(0).ToString & "|" & r(1).ToString)
                End While
            End Using
        End Using
        Return list
    End Function

    <Fact>
    Public Sub SavedDesignOpensWithItsStepsSettingsAndConnectors()
        Using f As New JobFolder
            Dim d As XDocument = SqlDesign("Orders", "/tmp/none.db", "/tmp/none")
            d.GlobalVarCode = "Private Count As Integer"
            d.WatermarkColor = Drawing.Color.Red
            Dim mail = JobFolder.AddStep(Of MailCRObjectIcon)(d, "MAIL", "Tell ops", 300, 20)
            mail.SendWhen = MailCRObjectIcon.MailSendWhenTypes.OnAbort
            mail.MailTo = "ops@example.org"
            Dim note = JobFolder.AddStep(Of CommentCRObjectIcon)(d, "COMMENT", "Read me", 300, 200)
            note.Comments = "Loads the orders"
            f.Save(d)

            Dim back As XDocument = New xDocumentIO().DeserializeDocFromFile(Path.Combine(f.Jobs, "Orders.xml"))
            Assert.Equal(XDocument.JobTypes.SequenceJob, back.JobType)
            Assert.Equal("Private Count As Integer", back.GlobalVarCode)
            Assert.Equal(Drawing.Color.Red.ToArgb, back.WatermarkColor.ToArgb)
            Assert.Equal({"Add second row", "Create table", "Write marker", "Tell ops", "Read me"},
                         back.CRObjectArray.Cast(Of CRObjectIcon).Select(Function(o) o.Name).ToArray)
            Dim sql = back.CRObjectArray.Cast(Of CRObjectIcon).OfType(Of RunSQLCRObjectIcon).Single(Function(o) o.Name = "Create table")
            Assert.Contains("first; with semicolon", sql.SQL)
            Assert.Equal(MailCRObjectIcon.MailSendWhenTypes.OnAbort, CType(back.CRObjectArray(3), MailCRObjectIcon).SendWhen)
            Assert.Equal("Loads the orders", back.CRObjectArray(4).Comments)
            Assert.Equal(2, back.ConnectionArray.Count)
            ' The reopened steps belong to the reopened design.
            Assert.True(sql.IsConnected)
            Assert.False(back.CRObjectArray(4).IsConnected)
        End Using
    End Sub

    <Fact>
    Public Sub CompiledSequenceJobRunsItsStepsInConnectorOrderAndReportsFinished()
        Using f As New JobFolder
            Dim db As String = Path.Combine(f.Root, "orders.db")
            Dim marker As String = Path.Combine(f.Root, "marker.txt")
            Dim d As XDocument = SqlDesign("Orders", db, marker)
            Dim dom As CRCodeDom = f.Compile(d)
            ' Not even a warning: the designer counts a job with warnings among those that had compilation errors.
            Assert.Empty(dom.Errors.Cast(Of System.CodeDom.Compiler.CompilerError).Select(Function(e) e.ErrorNumber & " " & e.ErrorText))

            Assert.Equal(0, f.Run("Orders"))
            Assert.True(File.Exists(marker))
            Assert.Equal({"1|first; with semicolon", "2|marker seen"}, Rows(db, "SELECT id, note FROM orders ORDER BY id"))
            Assert.Equal(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Finished, f.Status("Orders"))
            Dim log As List(Of String) = f.LogMessages("Orders")
            Assert.Contains("Informational: Step Create table started", log)
            Assert.True(log.IndexOf("Informational: Step Write marker done") < log.IndexOf("Informational: Step Add second row started"))
            Assert.Equal("Informational: Job Orders finished", log.Last)
        End Using
    End Sub

    <Fact>
    Public Sub FailingStepAbortsTheJobBeforeItsNextStep()
        Using f As New JobFolder
            Dim marker As String = Path.Combine(f.Root, "marker.txt")
            Dim d As New XDocument With {.DesignName = "Broken", .JobType = XDocument.JobTypes.SequenceJob}
            Dim bad = JobFolder.AddStep(Of RunSQLCRObjectIcon)(d, "RUNSQL", "Bad SQL", 0, 0)
            bad.ConnectString = "Data Source=" & Path.Combine(f.Root, "b.db")
            bad.SQL = "SELECT * FROM no_such_table"
            Dim prog = JobFolder.AddStep(Of ExecCRObjectIcon)(d, "EXEC", "Never", 0, 100)
            prog.Command = "/bin/sh"
            prog.CommandLineArguments = "-c ""touch '" & marker & "'"""
            d.AddConnector(bad, prog)
            f.Compile(d)

            Assert.Equal(1, f.Run("Broken"))
            Assert.False(File.Exists(marker))
            Assert.Equal(CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Aborted, f.Status("Broken"))
            Assert.Contains(f.LogMessages("Broken"), Function(m) m.StartsWith("Error: Step Bad SQL failed: ") AndAlso m.Contains("no_such_table"))
        End Using
    End Sub

    <Fact>
    Public Sub EtlJoinCopiesRowsThroughItsColumnCode()
        Using f As New JobFolder
            Dim db As String = Path.Combine(f.Root, "etl.db")
            Using c As New SQLiteConnection("Data Source=" & db), cmd As New SQLiteCommand("CREATE TABLE src (id INTEGER, name TEXT); INSERT INTO src VALUES (1,'bolt'),(2,'nut'); CREATE TABLE dst (id INTEGER, label TEXT)", c)
                c.Open()
                cmd.ExecuteNonQuery()
            End Using
            Dim d As New XDocument With {.DesignName = "Copy"}
            Dim src = JobFolder.AddStep(Of DatabaseCRObjectIcon)(d, "SQLITE", "Source", 0, 0)
            Dim join = JobFolder.AddStep(Of JoinCRObjectIcon)(d, "XFORM", "Map", 100, 0)
            Dim dst = JobFolder.AddStep(Of DatabaseCRObjectIcon)(d, "SQLITE", "Target", 200, 0)
            src.Alias = "IN1"
            src.ConnectString = "Data Source=" & db
            src.TableName = "src"
            dst.ConnectString = src.ConnectString
            dst.TableName = "dst"
            dst.ColumnLayout.Add(New DrataRa.CRStructure.FileStructure With {.AliasColumnName = "id", .ActualColumnName = "id"})
            dst.ColumnLayout.Add(New DrataRa.CRStructure.FileStructure With {.AliasColumnName = "label", .ActualColumnName = "label",
                                 .Code = "UCase(IN1.name) & ""#"" & IN1!id", .AsExpression = True})
            Assert.Equal(cLine.cIOTypes.eInput, d.AddConnector(src, join).IOType)
            Assert.Equal(cLine.cIOTypes.eOutput, d.AddConnector(join, dst).IOType)
            f.Save(d)
            f.Compile(New xDocumentIO().DeserializeDocFromFile(Path.Combine(f.Jobs, "Copy.xml")))

            Assert.Equal(0, f.Run("Copy"))
            Assert.Equal({"1|BOLT#1", "2|NUT#2"}, Rows(db, "SELECT id, label FROM dst ORDER BY id"))
        End Using
    End Sub

    <Fact>
    Public Sub CodeErrorComesBackAsCompilerErrors()
        Using f As New JobFolder
            Dim d As New XDocument With {.DesignName = "BadCode"}
            JobFolder.AddStep(Of BatchCRObjectIcon)(d, "BATCH", "Start code", 0, 0).NonVisibleCode = "Dim n As Integer = NoSuchFunction(1)"
            Dim dom As CRCodeDom = f.Compile(d)
            Dim errors As New PelreTo.PririRia.CRCompilerErrorCollection
            errors.BuildCollection(dom.Errors)

            Assert.True(errors.HasErrors)
            Dim e As PelreTo.PririRia.CRCompilerError = errors.Cast(Of PelreTo.PririRia.CRCompilerError).Single(Function(x) Not x.IsWarning)
            Assert.Equal("BC30451", e.ErrorNumber)
            Assert.Contains("NoSuchFunction", e.ErrorText)
            Assert.Contains("NoSuchFunction", File.ReadAllLines(e.FileName)(e.Line - 1))
            Assert.False(File.Exists(f.Exe("BadCode")))
        End Using
    End Sub

    <Fact>
    Public Sub SearchFindsTheJobWhoseStepHoldsTheText()
        Using f As New JobFolder
            f.Save(SqlDesign("Orders", "/tmp/o.db", "/tmp/m"))
            Dim other As New XDocument With {.DesignName = "Other"}
            JobFolder.AddStep(Of ExecCRObjectIcon)(other, "EXEC", "Tidy", 0, 0).Command = "rm"
            f.Save(other)
            Dim domainFolder As String = Path.Combine(f.Root, JobFolder.Domain)

            Dim found As DataTable = New ZENTAVIOSearch(domainFolder, "MARKER SEEN", False, "FULL").Search
            Assert.Equal({"Orders|Add second row.SQL"}, found.Rows.Cast(Of DataRow).Select(Function(r) r("JobName") & "|" & r("Property")).ToArray)
            Assert.Empty(New ZENTAVIOSearch(domainFolder, "MARKER SEEN", True, "FULL").Search.Rows)
            Assert.Empty(New ZENTAVIOSearch(domainFolder, "r", False, "PROP").Search.Rows)
            Assert.Equal("Other", New ZENTAVIOSearch(domainFolder, "rm", False, "PROP").Search.Rows(0)("JobName"))
        End Using
    End Sub

    <Fact>
    Public Sub DocumentationNamesEachStepOfTheSequenceAndTheJobsItRuns()
        Using f As New JobFolder
            f.Save(SqlDesign("Orders", "/tmp/o.db", "/tmp/m"))
            Dim seq As New XDocument With {.DesignName = "Nightly", .JobType = XDocument.JobTypes.SequenceJob}
            JobFolder.AddStep(Of BATCHJobCRObjectIcon)(seq, "BATCHJOB", "Run orders", 0, 0).JobName = "Orders"
            f.Save(seq)
            Dim unrelated As New XDocument With {.DesignName = "Unrelated"}
            JobFolder.AddStep(Of CommentCRObjectIcon)(unrelated, "COMMENT", "Elsewhere", 0, 0)
            f.Save(unrelated)
            Dim err As String = ""

            Dim html As String = Text.Encoding.UTF8.GetString(New XDoc.DocumentationBuilder().DoFromSequenceJobDocumentation(
                "Nightly", JobFolder.Domain, {f.AppDomain}, "admin", f.Root, f.Root, err).ToArray)
            Assert.Equal("", err)
            For Each name As String In {"Run orders", "Create table", "Write marker", "Add second row"}
                Assert.Contains(name, html)
            Next
            Assert.DoesNotContain("Elsewhere", html)
            Assert.Null(New XDoc.DocumentationBuilder().DoListOfJobsDocumentation(New ArrayList({"Missing"}), JobFolder.Domain, {f.AppDomain}, "admin", f.Root, f.Root, err))
            Assert.NotEqual("", err)
        End Using
    End Sub

End Class
