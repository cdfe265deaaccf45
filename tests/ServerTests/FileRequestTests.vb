Imports System.IO
Imports BeldeTia.LorsaBex
Imports ICSharpCode.SharpZipLib.Zip
Imports PelreTo.PririRia
Imports Xunit

''' <summary>Files on the server: folders, a text file's sample, uploads, a zip of chosen files, removal; no download from outside the caches.</summary>
<Collection("server")>
Public Class FileRequestTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Function Answer(ByVal Command As String, ByVal Payload As Object, ByVal Reply As String) As String
        Return CType(S.Ask(Command, Payload, Reply), CRSimpleMessage).Message
    End Function

    Private Shared Function Entries(ByVal Zip As Stream) As String()
        Return New ZipFile(Zip).Cast(Of ZipEntry).Select(Function(e) Path.GetFileName(e.Name)).ToArray
    End Function

    <Fact>
    Public Sub FoldersTextFilesUploadsAndZipsOnTheServer()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "srvfiles" & Guid.NewGuid.ToString("N"))
        Try
            Assert.Equal("OK", Answer("FILEIO_CREATEDIRECTORY", New CRSimpleMessage("CREATEDIR") With {.UDF1 = dir}, "FILEIO_DIRECTORYCREATED"))
            Assert.Equal("Folder already exists", Answer("FILEIO_CREATEDIRECTORY", New CRSimpleMessage("CREATEDIR") With {.UDF1 = dir}, "FILEIO_DIRECTORYCREATED"))

            Dim upload As New UploadCompiledJob With {.FilePath = Path.Combine(dir, "lines.txt"),
                .MemStream = New MemoryStream(Text.Encoding.UTF8.GetBytes("one" & vbLf & "two" & vbLf & "three" & vbLf))}
            Assert.Equal("OK", Answer("FILEIO_UPLOADASSEMBLY", upload, "PROCESSUPLOADASSEMBLY"))
            File.WriteAllText(Path.Combine(dir, "other.csv"), "a,b")

            Dim listing = CType(S.Ask("SENDDIRECTORYINFO", New CRSimpleMessage(dir), "PROCESSDIRECTORYINFO"), CRServerDirectoryInfo)
            Assert.Equal({"lines.txt", "other.csv"}, listing.ServerFiles.Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray)
            Dim sample As New CRSampleTextFile With {.sFileName = upload.FilePath, .eEncoding = Text.Encoding.UTF8, .lNumRecords = 2}
            Assert.Equal({"one", "two"}, CType(S.Ask("SENDSAMPLETEXTFILE", sample, "PROCESSSAMPLETEXTFILE"), String()))

            Dim chosen As New CRSimpleMessage("") With {.Obj = New ArrayList From {upload.FilePath, Path.Combine(dir, "other.csv")}}
            Dim zipped = CType(CType(S.Ask("FILEIO_RETURNFILESINZIPFILE", chosen, "PROCESSGETFILESINZIPFILE"), CRSimpleMessage).Obj, DownloadFileObject)
            Assert.Equal({"lines.txt", "other.csv"}, Entries(zipped.MemStream))

            Assert.Equal("Unable to remove folder, it is not empty", Answer("FILEIO_REMOVEDIRECTORY", New CRSimpleMessage("REMOVEDIR") With {.UDF1 = dir}, "FILEIO_DIRECTORYREMOVED"))
            For Each f As String In {upload.FilePath, Path.Combine(dir, "other.csv")}
                Assert.Equal("OK", Answer("FILEIO_REMOVEFILE", New CRSimpleMessage("REMOVEFILE") With {.UDF1 = f}, "FILEIO_FILEREMOVED"))
            Next
            Assert.Equal("File does not exist", Answer("FILEIO_REMOVEFILE", New CRSimpleMessage("REMOVEFILE") With {.UDF1 = upload.FilePath}, "FILEIO_FILEREMOVED"))
            Assert.Equal("OK", Answer("FILEIO_REMOVEDIRECTORY", New CRSimpleMessage("REMOVEDIR") With {.UDF1 = dir}, "FILEIO_DIRECTORYREMOVED"))
            Assert.False(Directory.Exists(dir))
        Finally
            If Directory.Exists(dir) Then Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>A file outside the report and OLAP cache folders does not come down (BIRequestTests downloads a cached dataset).</summary>
    <Fact>
    Public Sub NoCompressedDownloadFromOutsideTheCacheFolders()
        Dim outside As String = Path.Combine(Path.GetTempPath(), "srvdl" & Guid.NewGuid.ToString("N")) & "\"
        Directory.CreateDirectory(outside)
        Dim c As VISServer = S.Connect()
        Try
            File.WriteAllText(outside & "CACHE.DB", "rows")
            Assert.Null(c.DownloadCompressedFile(outside & "CACHE.DB", outside))
            Assert.False(File.Exists(outside & "CACHE.BSZ"))
        Finally
            c.Close()
            Directory.Delete(outside, True)
        End Try
    End Sub
End Class
