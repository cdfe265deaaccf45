Imports System.IO
Imports Xunit
Imports VersionManager.Versioning

' 006: job versions as the server makes them (ProcessCreateNewVersion, version list, rollback).
Public Class VersioningTests
    Inherits TempFolderTest

    Private Function JobFile(name As String, text As String) As String
        Dim f As String = Path.Combine(m_Dir, name)
        File.WriteAllText(f, text)
        Return f
    End Function

    ' One version of the given files, made the way the server makes it.
    Private Function NewVersion(group As String, ParamArray files() As String) As String
        Threading.Thread.Sleep(30) ' stamps are hundredths of a second
        Dim vg As New VersioningGroup(group, Path.Combine(m_Dir, "Versioning"), 30)
        For Each f As String In files
            Assert.True(vg.AddFile(f))
        Next
        Assert.True(vg.CopyVersionFiles())
        vg.Cleanup()
        Return vg.VersionGroupStamp
    End Function

    <Fact>
    Public Sub CreateListAndRollBack()
        Dim design As String = JobFile("Job.xml", "design 1")
        Dim param As String = JobFile("Job.par", "param 1")
        Dim first As String = NewVersion("Job", design, param)
        File.WriteAllText(design, "design 2")
        File.WriteAllText(param, "param 2")
        Dim second As String = NewVersion("Job", design, param)
        NewVersion("Other", JobFile("Other.xml", "other"))

        Dim vg As New VersioningGroup("Job", Path.Combine(m_Dir, "Versioning"), 30)
        Dim list As VersionFiles = vg.GetVersions("Job")
        Assert.Equal(2, list.Count)
        Assert.Equal(first, list(0).VersionGroupStamp)
        Assert.Equal(second, list(1).VersionGroupStamp)
        Dim table As DataTable = vg.GetDataTable("JOB")
        Assert.Equal(2, table.Rows.Count)
        Assert.Equal(list(0).VersionedStampFormatted, CStr(table.Rows(0)("TimeStamp")))

        Dim errors As New ArrayList
        Assert.Equal(0, vg.RollbackGroup(first, errors))
        Assert.Equal("design 1", File.ReadAllText(design))
        Assert.Equal("param 1", File.ReadAllText(param))
        vg.Cleanup()
    End Sub

    <Fact>
    Public Sub CleanupKeepsTheNewestVersionsAndDeletesTheRest()
        Dim design As String = JobFile("Job.xml", "1")
        Dim oldest As String = NewVersion("Job", design)
        NewVersion("Job", design)
        Dim newest As String = NewVersion("Job", design)

        Dim vg As New VersioningGroup("Job", Path.Combine(m_Dir, "Versioning"), 30)
        Dim oldCopy As VersionFile = vg.GetVersions("Job")(0)
        Assert.True(vg.CleanupVersions("Job", 1))
        Dim list As VersionFiles = vg.GetVersions("Job")
        Assert.Equal(1, list.Count)
        Assert.Equal(newest, list(0).VersionGroupStamp)
        Assert.Equal(oldest, oldCopy.VersionGroupStamp)
        Assert.False(Directory.Exists(oldCopy.VersionedFilePath))
        vg.Cleanup()
    End Sub

    <Fact>
    Public Sub RollbackReportsACopyThatIsGone()
        Dim design As String = JobFile("Job.xml", "1")
        Dim stamp As String = NewVersion("Job", design)
        Dim vg As New VersioningGroup("Job", Path.Combine(m_Dir, "Versioning"), 30)
        File.Delete(vg.GetVersions("Job")(0).VersionedFullPath)

        Dim errors As ArrayList = Nothing
        Assert.Equal(1, vg.RollbackGroup(stamp, errors))
        Assert.Equal(1, errors.Count)
        Assert.Equal("1", File.ReadAllText(design))
        vg.Cleanup()
    End Sub

End Class
