Imports System.IO
Imports Xunit
Imports DrataRa.CRStructure

' 002: the type mapping file DBTypeMapping.xml and the column layouts built on it.
Public Class TypeMappingTests

    Private Shared Function Column(ByVal name As String, ByVal dataType As String, ByVal size As Integer, ByVal decs As Integer) As FileStructure
        Dim fs As New FileStructure()
        fs.ActualColumnName = name
        fs.Datatype = dataType
        fs.ColumnSize = size
        fs.ColumnDecs = decs
        Return fs
    End Function

    <Fact>
    Public Sub MappingFile_IsWrittenOnFirstUseAndMapsAColumnToItsDatabaseType()
        Dim first As New DBTypeMappingFunctions()
        File.Delete(first.Filename)

        Dim map As New DBTypeMappingFunctions()
        Assert.True(File.Exists(map.Filename))
        Dim oracle As DBTypeMappingCollection = map.DBTypes.GetTypes("Oracle")
        Assert.Equal(12, oracle.Count)
        Assert.Equal(" Price     DECIMAL(10,2)", Column("dbo.Price", "Decimal", 10, 2).GetCreateTableDefinition(oracle))
    End Sub

    <Fact>
    Public Sub InsertUpdateDBType_ReplacesTheMappingOfAnExistingTypeInsteadOfAddingOne()
        Dim map As New DBTypeMappingFunctions()
        Assert.True(map.InsertUpdateDBType("MySQL", "String", "TEXT", False))
        Assert.True(map.LoadDBTypes())
        Dim mysql As DBTypeMappingCollection = map.DBTypes.GetTypes("MySQL")
        Assert.Equal(12, mysql.Count)
        Assert.Equal(" Name     TEXT", Column("Name", "String", 40, 0).GetCreateTableDefinition(mysql))

        map.WriteDefaultSystemTable()
        Assert.True(map.LoadDBTypes())
        Assert.Equal(" Name     VARCHAR(40)", Column("Name", "String", 40, 0).GetCreateTableDefinition(map.DBTypes.GetTypes("MySQL")))
    End Sub

    <Fact>
    Public Sub InsertUpdateDBType_LeavesAMappingFileItCannotReadAsItIs()
        Dim map As New DBTypeMappingFunctions()
        Dim text As String = File.ReadAllText(map.Filename)
        File.WriteAllText(map.Filename, text.Substring(0, text.Length \ 2))
        Try
            Assert.False(map.InsertUpdateDBType("MySQL", "String", "TEXT", False))
            Assert.Equal(text.Substring(0, text.Length \ 2), File.ReadAllText(map.Filename))
        Finally
            File.Delete(map.Filename)
        End Try
    End Sub

    <Fact>
    Public Sub CreateTableDefinition_SizesOnlyWhereTheMappingSaysAndDropsDecimalsNotBelowTheSize()
        Dim map As New DBTypeMappingFunctions()
        Dim oracle As DBTypeMappingCollection = map.DBTypes.GetTypes("Oracle")
        Assert.Equal(" Shipped     DATE", Column("Shipped", "DateTime", 8, 0).GetCreateTableDefinition(oracle))
        Assert.Equal(" Rate     DECIMAL(4)", Column("Rate", "Decimal", 4, 4).GetCreateTableDefinition(oracle))
        Assert.Equal(" Note     VARCHAR(12)", Column("Note", "Memo", 12, 0).GetCreateTableDefinition(oracle))
    End Sub

    <Fact>
    Public Sub ColumnLayout_KeepsTheReadAndWriteFlagsThroughASaveAndLoad()
        Dim layout As New CRFileStructure()
        Dim col As FileStructure = layout.Add(Column("Note", "String", 12, 0))
        col.ShouldRead = False
        col.ShouldWrite = False
        Dim stream As New MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        formatter.Serialize(stream, layout)
        stream.Position = 0
        Dim loaded As FileStructure = CType(CType(formatter.Deserialize(stream), CRFileStructure)(0), FileStructure)
        Assert.Equal("Note", loaded.ActualColumnName)
        Assert.False(loaded.ShouldRead)
        Assert.False(loaded.ShouldWrite)
    End Sub

End Class
