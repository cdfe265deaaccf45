Imports System.IO
Imports Xunit
Imports CRScheduler.CRServerObjects
Imports EvvaRel.EvvaRelTables
Imports CRFilePackager.VISPackages

' The public jobs of 013 (schedule file), 021 (keyed table) and 030 (job package).
Public Class LibraryJobTests

    Private Shared Function TempPath(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "parts_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    <Fact>
    Public Sub ScheduleFile_AddReplaceRemoveLoad()
        Dim file As String = TempPath(".xml")
        Dim f As New CRSchedulerFunctions(file, 30)
        Assert.Equal("OK", f.CreateNew())

        Dim a As New CRScheduler.CRServerObjects.CRScheduler() With {.JobName = "Nightly", .JobPath = "a.exe"}
        Dim b As New CRScheduler.CRServerObjects.CRScheduler() With {.JobName = "Weekly", .JobPath = "b.exe"}
        Assert.True(f.AddScheduleRecord(a))
        Assert.True(f.AddScheduleRecord(b))
        ' Adding a job of the same name replaces it.
        Assert.True(f.AddScheduleRecord(New CRScheduler.CRServerObjects.CRScheduler() With {.JobName = "Nightly", .JobPath = "c.exe"}))

        Assert.True(f.LoadSchedule())
        Assert.Equal(2, f.Schedule.Count)
        Assert.Equal("c.exe", f.Schedule.ItemData("Nightly").JobPath)
        f.Cleanup()

        Assert.True(f.RemoveScheduleRecord("Weekly"))
        Assert.True(f.LoadSchedule())
        Assert.Equal(1, f.Schedule.Count)
        Assert.Null(f.Schedule.ItemData("Weekly"))
        f.Cleanup()
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ScheduleFile_RemoveFromMissingFileFails()
        Dim f As New CRSchedulerFunctions(TempPath(".xml"), 30)
        Assert.False(f.RemoveScheduleRecord("Nightly"))
        Assert.StartsWith("File does not exist", f.LastError)
    End Sub

    Private Shared Function NewRow(t As EvvaRelTable, id As Integer, name As String) As EvvaRelRow
        Dim r As EvvaRelRow = t.GetNewRow()
        r.SetValue("ID", id)
        r.SetValue("NAME", name)
        Return r
    End Function

    <Fact>
    Public Sub KeyedTable_AddUpdateDeleteWriteRead()
        Dim fs As New EvvaRelFileStructure()
        fs.Add("ID", "ID", True, "Integer", 4, 0)
        fs.Add("NAME", "NAME", False, "Varchar", 20, 0)
        Dim t As New EvvaRelTable(EvvaRelTable.HashTypes.CaseSensitive, fs)

        Assert.True(t.Add(NewRow(t, 1, "one")))
        Assert.True(t.Add(NewRow(t, 2, "two")))
        Assert.True(t.UpdateOnly("2", NewRow(t, 2, "TWO")))
        Assert.False(t.UpdateOnly("3", NewRow(t, 3, "three")))
        Assert.True(t.DeleteOnKeyMatch("1", Nothing))
        Assert.False(t.DoesKeyExist("1"))

        Dim file As String = TempPath(".ht")
        Assert.True(t.Write(file))
        ' Tables are read back by job programs: a domain named after the job's exe, with only the job's assemblies.
        Dim job As AppDomain = AppDomain.CreateDomain("KeyedTableJob.exe", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            job.SetData("file", file)
            job.DoCallBack(AddressOf ReadBackInJob)
            Assert.Equal("1|TWO|1", CStr(job.GetData("result")))
        Finally
            AppDomain.Unload(job)
        End Try
        IO.File.Delete(file)
    End Sub

    Private Shared Sub ReadBackInJob()
        Dim reader As New EvvaRelTable()
        Dim back As EvvaRelTable = reader.Read(CStr(AppDomain.CurrentDomain.GetData("file")))
        If back Is Nothing Then
            AppDomain.CurrentDomain.SetData("result", reader.LastError)
        Else
            AppDomain.CurrentDomain.SetData("result", back.Count & "|" & CStr(back.KeyRow("2").Column("NAME")) & "|" & back.GetDataTable().Rows.Count)
        End If
    End Sub

    <Fact>
    Public Sub KeyedTable_InitializeTakesItsKindAndARepeatedKeyIsRefused()
        Dim fs As New EvvaRelFileStructure()
        fs.Add("CODE", "CODE", True, "Varchar", 10, 0)
        fs.Add("NAME", "NAME", False, "Varchar", 20, 0)
        Dim t As New EvvaRelTable() With {.FileStructure = fs}
        t.Initialize(EvvaRelTable.HashTypes.CaseInSensitive)
        Dim r As EvvaRelRow = t.GetNewRow()
        r.SetValue("CODE", "abc")
        r.SetValue("NAME", "first")
        Assert.True(t.Add(r))
        Assert.True(t.DoesKeyExist("ABC"))

        Dim again As EvvaRelRow = t.GetNewRow()
        again.SetValue("CODE", "abc")
        again.SetValue("NAME", "second")
        Assert.False(t.Add(again))
        Assert.False(t.Add("abc", again))
        Assert.Equal("first", CStr(t.KeyRow("abc").Column("NAME")))
    End Sub

    <Fact>
    Public Sub KeyedTable_GetDataTableKeepsANumbersDecimals()
        Dim fs As New EvvaRelFileStructure()
        fs.Add("CODE", "CODE", True, "Varchar", 10, 0)
        fs.Add("PRICE", "PRICE", False, "Number", 10, 2)
        Dim t As New EvvaRelTable(EvvaRelTable.HashTypes.CaseSensitive, fs)
        Dim r As EvvaRelRow = t.GetNewRow()
        r.SetValue("CODE", "A1")
        r.SetValue("PRICE", 12.75D)
        Assert.True(t.Add(r))
        Assert.Equal(12.75D, t.GetDataTable().Rows(0)("PRICE"))
    End Sub

    <Fact>
    Public Sub KeyedTable_ReadOfMissingFileReportsIt()
        Dim t As New EvvaRelTable()
        Assert.Null(t.Read(TempPath(".ht")))
        Assert.Equal("HashTable File does not exist", t.LastError)
    End Sub

    <Fact>
    Public Sub JobPackage_PackAndUnpackFiles()
        Dim dir As String = TempPath("")
        Directory.CreateDirectory(dir)
        Dim job As String = Path.Combine(dir, "Payroll.job")
        Dim par As String = Path.Combine(dir, "Payroll.par")
        IO.File.WriteAllText(job, "job text")
        IO.File.WriteAllBytes(par, New Byte() {1, 2, 3, 0, 255})

        Dim pkgFile As String = Path.Combine(dir, "Payroll.pkg")
        Dim pkg As New VISFilePackager(pkgFile)
        Assert.Equal("Payroll", pkg.ExtractJobName("C:\Jobs\Payroll.job"))
        Assert.True(pkg.AddFile(pkg.ReadFileIntoMemoryStream(job), job, "SharedDomain", "Payroll", VISFilePiece.FilePieceTypes.JobFile))
        Assert.True(pkg.AddFile(pkg.ReadFileIntoMemoryStream(par), par, "SharedDomain", "Payroll", VISFilePiece.FilePieceTypes.ParameterFile))
        Assert.True(pkg.WriteCollection())

        Dim outDir As String = Path.Combine(dir, "out")
        Directory.CreateDirectory(outDir)
        Dim unpack As New VISFilePackager(pkgFile)
        Assert.True(unpack.ReadCollection())
        Assert.Equal(2, unpack.FileCollection.Count)
        ' The server puts each piece where its type belongs.
        For Each piece As VISFilePiece In unpack.FileCollection
            unpack.DumpMemoryStreamToFile(Path.Combine(outDir, piece.PieceType.ToString()), piece.Piece)
        Next
        Assert.Equal("job text", IO.File.ReadAllText(Path.Combine(outDir, "JobFile")))
        Assert.Equal(New Byte() {1, 2, 3, 0, 255}, IO.File.ReadAllBytes(Path.Combine(outDir, "ParameterFile")))
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub JobPackage_ReadOfForeignFileFails()
        Dim file As String = TempPath(".pkg")
        IO.File.WriteAllText(file, "not a package")
        Dim pkg As New VISFilePackager(file)
        Assert.False(pkg.ReadCollection())
        Assert.False(String.IsNullOrEmpty(pkg.LastError))
        IO.File.Delete(file)
    End Sub

End Class
