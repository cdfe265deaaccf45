Imports System.IO
Imports DrataRa.CRStructure
Imports PelreTo.PririRia
Imports Xunit

''' <summary>
''' Database metadata as the designer asks the server for it: a table made by a create-table statement, rows added by a
''' non-query statement, the table in the database's table list and its column layout imported.
''' </summary>
<Collection("server")>
Public Class MetadataTests
    Private ReadOnly S As ServerFixture

    Public Sub New(ByVal Server As ServerFixture)
        S = Server
    End Sub

    Private Function Statement(ByVal Command As String, ByVal Reply As String, ByVal Kind As String, ByVal Connect As String, ByVal Sql As String) As CRSimpleMessage
        Return CType(S.Ask(Command, New CRSimpleMessage(Connect) With {.UDF1 = Kind, .UDF2 = Sql}, Reply), CRSimpleMessage)
    End Function

    <Theory>
    <InlineData("BSDB", "ADMIN_REQUESTBSDBTABLES", "PROCESSBSDBTABLES", "")>
    <InlineData("MYSQL", "ADMIN_REQUESTMYSQLTABLES", "PROCESSMYSQLTABLES", "Server=127.0.0.1;Database=crtest;Uid=crtest;Pwd=crtest")>
    <InlineData("POSTGRESQL", "ADMIN_REQUESTPOSTGRESQLTABLES", "PROCESSPOSTGRESQLTABLES", "Host=127.0.0.1;Database=crtest;Username=crtest;Password=crtest")>
    Public Sub TableIsCreatedFilledListedAndItsSchemaImported(ByVal Kind As String, ByVal ListCommand As String, ByVal ListReply As String, ByVal Connect As String)
        If Kind = "BSDB" Then Connect = "Data Source=" & Path.Combine(Path.GetTempPath(), "srvmeta" & Guid.NewGuid.ToString("N") & ".db")
        Dim table As String = "srvmeta" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim made As CRSimpleMessage = Statement("ADMIN_RUNCREATETABLESTMT", "PROCESSRUNCREATETABLESTMT", Kind, Connect,
            "CREATE TABLE " & table & " (id INTEGER NOT NULL PRIMARY KEY, name VARCHAR(40), price DECIMAL(10,2))")
        Assert.Equal("OK", made.Message)
        Try
            Dim added As CRSimpleMessage = Statement("ADMIN_RUNNONQUERYSQLSTATEMENT", "PROCESSRUNNONQUERYSQLSTATEMENT", Kind, Connect,
                "INSERT INTO " & table & " (id, name, price) VALUES (1, 'bolt', 0.25), (2, 'nut', 0.10)")
            Assert.Equal("OK", added.Message)
            Assert.Equal("2", added.UDF1)
            Assert.Equal("ERROR", Statement("ADMIN_RUNNONQUERYSQLSTATEMENT", "PROCESSRUNNONQUERYSQLSTATEMENT", Kind, Connect,
                "INSERT INTO " & table & "_missing VALUES (1)").Message)

            Dim tables As DataTable = CType(S.Ask(ListCommand, Connect, ListReply), DataTable)
            Assert.Contains(tables.Rows.Cast(Of DataRow), Function(r) r.ItemArray.Any(Function(v) String.Equals(CStr(If(TypeOf v Is DBNull, "", v)), table, StringComparison.OrdinalIgnoreCase)))

            Dim import As New CRImportTableMetaDataList With {.DataType = Kind, .ConnString = Connect}
            import.TableList.Add(table)
            Dim imported As CRSimpleMessage = CType(S.Ask("ADMIN_IMPORTDBTABLE", import, "PROCESSIMPORTDBTABLE"), CRSimpleMessage)
            Dim layout As CRFileStructure = CType(imported.Obj, CRFileStructure)
            Assert.Equal({"id", "name", "price"}, layout.Cast(Of FileStructure).Select(Function(f) f.ActualColumnName.ToLower).ToArray)
        Finally
            Statement("ADMIN_RUNNONQUERYSQLSTATEMENT", "PROCESSRUNNONQUERYSQLSTATEMENT", Kind, Connect, "DROP TABLE " & table)
        End Try
    End Sub

    ''' <summary>The ODBC data sources the server offers: unixODBC's user DSNs (ODBCINI), each with its driver.</summary>
    <Fact>
    Public Sub DsnListHoldsTheUsersDataSources()
        Dim ini As String = Path.GetTempFileName()
        Dim before As String = Environment.GetEnvironmentVariable("ODBCINI")
        File.WriteAllText(ini, "[Sales]" & vbLf & "Driver = SQLite3" & vbLf & "Description = sales book" & vbLf & "# Driver = none" & vbLf & "[Stock]" & vbLf & "Driver=MariaDB" & vbLf)
        Environment.SetEnvironmentVariable("ODBCINI", ini)
        Try
            Dim dsns = CType(S.Ask("ADMIN_REQUESTDSNLIST", Nothing, "PROCESSDSNLIST"), DataTable).Select("TYPE = 'User'")
            Assert.Equal({"Sales|SQLite3|sales book", "Stock|MariaDB|"}, dsns.Select(Function(r) r("DSN") & "|" & r("DRIVER") & "|" & r("DESCRIPTION")).ToArray)
        Finally
            Environment.SetEnvironmentVariable("ODBCINI", before)
            File.Delete(ini)
        End Try
    End Sub

    ''' <summary>A column layout kept in the metadata repository: saved, read back and duplicated under a new name.</summary>
    <Fact>
    Public Sub ColumnLayoutIsSavedReadBackAndDuplicated()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "srvfsmd" & Guid.NewGuid.ToString("N")) & "\"
        Directory.CreateDirectory(folder)
        Try
            Dim layout As New CRFileStructure
            layout.Add(New FileStructure With {.AliasColumnName = "ID", .ActualColumnName = "id", .Datatype = "Integer", .IsKey = True})
            layout.Add(New FileStructure With {.AliasColumnName = "NAME", .ActualColumnName = "name", .Datatype = "String", .ColumnSize = 40})
            Dim md As New CRAdmin.CRAdmin.CRFileStructureMetaData With {.Name = "Parts", .CurrentVersion = "1", .FilePath = folder, .ApplicationDomain = "SharedDomain"}
            md.SetFileStructureCollection(layout)
            Assert.Equal("TRUE", CType(S.Ask("ADMIN_SAVEFSMETADATA", md, "PROCESSSAVEMETADATASTATUS"), CRSimpleMessage).Message)

            Dim ask As New CRSimpleMessage("Parts") With {.UDF1 = folder, .UDF2 = folder & "Parts.xml", .UDF3 = "SharedDomain", .UDF4 = "PartsCopy"}
            Dim read = CType(S.Ask("ADMIN_GETFSMETADATA", ask, "PROCESSMETADATARETURN"), CRAdmin.CRAdmin.CRFileStructureMetaData)
            Dim columns = Function(m As CRAdmin.CRAdmin.CRFileStructureMetaData) m.GetFileStructureCollection.Cast(Of FileStructure).Select(Function(f) f.AliasColumnName & ":" & f.Datatype & ":" & f.IsKey).ToArray
            Assert.Equal({"ID:Integer:True", "NAME:String:False"}, columns(read))

            Assert.Equal("OK", CType(S.Ask("ADMIN_DUPLICATEFSMETADATA", ask, "PROCESSDUPLICATEFSMETADATA"), CRSimpleMessage).Message)
            ask.Message = "PartsCopy"
            ask.UDF2 = folder & "PartsCopy.xml"
            Assert.Equal(columns(read), columns(CType(S.Ask("ADMIN_GETFSMETADATA", ask, "PROCESSMETADATARETURN"), CRAdmin.CRAdmin.CRFileStructureMetaData)))
        Finally
            Directory.Delete(folder.Replace("\", "/"), True)
        End Try
    End Sub
End Class
