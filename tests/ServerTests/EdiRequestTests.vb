Imports System.IO
Imports BeldeTia.LorsaBex
Imports PelreTo.PririRia
Imports Xunit

''' <summary>EDI schemas (037) in the server's repository and copied beside a job, with the column layout each gives.</summary>
<Collection("server")>
Public Class EdiRequestTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Const Schema As String =
        "<?xml version=""1.0""?><Message><Segments><Segment name=""Line item"" startTag=""PO1""><Elements>" &
        "<Element name=""Line"" position=""1"" size=""4"" dataType=""Integer"" mappedColumnName=""LINE"" />" &
        "<Element name=""Price"" position=""4"" size=""10"" dataType=""Decimal"" mappedColumnName=""PRICE"" />" &
        "</Elements></Segment></Segments></Message>"

    Private Shared Function Columns(ByVal Reply As Object) As String()
        Dim m = CType(Reply, CRSimpleMessage)
        Assert.Equal("OK", m.Message)
        Return CType(m.Obj, DrataRa.CRStructure.CRFileStructure).Cast(Of DrataRa.CRStructure.FileStructure).Select(Function(f) f.AliasColumnName & ":" & f.Datatype).ToArray
    End Function

    <Fact>
    Public Sub SchemaIsSavedListedCopiedBesideAJobSentBackAndEdited()
        Dim job As String = JobControlTests.PauseJob(S)
        Dim c As VISServer = S.Connect()
        Dim exe As String = c.GetJobsPath("SharedDomain") & "\crj_" & job & "\" & job & ".exe"
        c.Close()
        Dim name As String = "po" & Guid.NewGuid.ToString("N").Substring(0, 6) & ".xml"
        Try
            Dim upload As New DownloadFileObject With {.FileName = name, .MemStream = New MemoryStream(Text.Encoding.UTF8.GetBytes(Schema))}
            Dim saved = S.Ask("ADMIN_SAVEREPOSITORYEDISCHEMA", New CRSimpleMessage(name) With {.Obj = upload}, "PROCESSSAVEREPOSITORYEDISCHEMA")
            Assert.Equal({"LINE:Integer", "PRICE:Decimal"}, Columns(saved))
            Assert.Contains(name, CType(S.Ask("ADMIN_REQUESTEDISCHEMAS", Nothing, "PROCESSEDISCHEMALIST"), ArrayList).Cast(Of String))

            Dim local As New CRSimpleMessage(exe) With {.UDF1 = "SharedDomain", .UDF2 = name, .UDF3 = job}
            Assert.Equal({"LINE:Integer", "PRICE:Decimal"}, Columns(S.Ask("ADMIN_EDISCHEMACREATELOCALCOPY", local, "PROCESSEDISCHEMALOCALCOPY")))
            Dim sent = CType(S.Ask("ADMIN_SENDEDISCHEMA", local, "PROCESSSENDEDISCHEMA"), DownloadFileObject)
            Assert.Equal(Schema, Text.Encoding.UTF8.GetString(sent.MemStream.ToArray))

            ' The designer's edited copy saved beside the job: its new column comes back.
            Dim edited As String = Schema.Replace("<Element name=""Price""", "<Element name=""Qty"" position=""2"" size=""6"" dataType=""Integer"" mappedColumnName=""QTY"" /><Element name=""Price""")
            local.Obj = New DownloadFileObject With {.FileName = name, .MemStream = New MemoryStream(Text.Encoding.UTF8.GetBytes(edited))}
            Assert.Equal({"LINE:Integer", "QTY:Integer", "PRICE:Decimal"}, Columns(S.Ask("ADMIN_SAVELOCALEDISCHEMA", local, "PROCESSSAVELOCALEDISCHEMA")))
            local.Obj = Nothing

            local.UDF2 = "..\" & name
            Dim ex = Assert.Throws(Of InvalidOperationException)(Function() S.Ask("ADMIN_SENDEDISCHEMA", local, "PROCESSSENDEDISCHEMA"))
            Assert.StartsWith("EDI schema file name is outside the schema directory", ex.Message)
        Finally
            File.Delete(Path.Combine(S.Base, "EDI", name))
            File.Delete(Path.Combine(S.Base, "SharedDomain", "Jobs", "crj_" & job, name))
        End Try
    End Sub
End Class
