Imports System.IO
Imports Xunit
Imports PelmeRix.CRTextFiles

' 026: delimited and fixed-width text files written row by row and read back as a DataTable.
Public Class TextFileTests

    Private Shared Function Layout() As CRTextFileStructure
        Dim fs As New CRTextFileStructure()
        fs.Add("ID", "ID", True, "Integer", 4, 0)
        fs.Add("NAME", "NAME", False, "String", 10, 0)
        fs.Add("AMOUNT", "AMOUNT", False, "Decimal", 8, 2)
        Return fs
    End Function

    Private Shared Function TempFile() As String
        Return Path.Combine(Path.GetTempPath(), "crtext_" & Guid.NewGuid().ToString("N") & ".txt")
    End Function

    Private Shared Function Open(ByVal file As String, ByVal layoutType As CRTextClass.LayoutTypes, ByVal initType As CRTextClass.InitTypes) As CRTextClass
        Dim txt As New CRTextClass(file, Layout())
        txt.TextLayout = layoutType
        txt.TextDelimiter = CRTextClass.DelimiterTypes.Comma
        txt.StringsWrappedIn = True
        txt.StringsWrappedInChar = 34
        Assert.True(txt.Initialize(initType), txt.LastError)
        Return txt
    End Function

    Private Shared Sub WriteRow(ByVal txt As CRTextClass, ByVal id As Integer, ByVal name As String, ByVal amount As Decimal)
        Dim row As CRTextRow = txt.GetNewRow()
        row.SetValue("ID", id)
        row.SetValue("NAME", name)
        row.SetValue("AMOUNT", amount)
        Assert.True(txt.Write(row), txt.LastError)
    End Sub

    <Fact>
    Public Sub DelimitedFile_WithHeadingsAndAQuotedComma_ReadsBackAsATypedTable()
        Dim file As String = TempFile()
        Dim w As CRTextClass = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.InitForFileWrite)
        Assert.True(w.WriteColumnHeaders())
        WriteRow(w, 1, "Smith, J", 12.5D)
        WriteRow(w, 2, "Lee", 3D)
        w.Cleanup()
        Assert.Equal("ID,NAME,AMOUNT" & vbCrLf & "1,""Smith, J"",12.5" & vbCrLf & "2,""Lee"",3" & vbCrLf, System.IO.File.ReadAllText(file))

        Dim r As CRTextClass = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.ReadOnly)
        r.FirstRecordIsHeadings = True
        Dim dt As DataTable = r.GetDataTable()
        r.Cleanup()
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(GetType(Integer), dt.Columns("ID").DataType)
        Assert.Equal("Smith, J", CStr(dt.Rows(0)("NAME")))
        Assert.Equal(12.5D, CDec(dt.Rows(0)("AMOUNT")))
        Assert.Equal(2, CInt(dt.Rows(1)("ID")))
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub FixedWidthFile_PadsEachColumnToItsSizeAndReadsBackByPosition()
        Dim file As String = TempFile()
        Dim w As CRTextClass = Open(file, CRTextClass.LayoutTypes.FixedWidth, CRTextClass.InitTypes.InitForFileWrite)
        WriteRow(w, 7, "Bob", 42.25D)
        w.Cleanup()
        Assert.Equal("   7" & "Bob".PadRight(10) & "42.25".PadLeft(8) & vbCrLf, System.IO.File.ReadAllText(file))

        Dim r As CRTextClass = Open(file, CRTextClass.LayoutTypes.FixedWidth, CRTextClass.InitTypes.InitForFileRead)
        Dim dt As DataTable = r.GetDataTable()
        r.Cleanup()
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(7, CInt(dt.Rows(0)("ID")))
        Assert.Equal(42.25D, CDec(dt.Rows(0)("AMOUNT")))
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AppendMode_KeepsEarlierRowsWhileWriteStartsTheFileAgain()
        Dim file As String = TempFile()
        Dim w As CRTextClass = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.InitForFileWrite)
        WriteRow(w, 1, "old", 1D)
        w.Cleanup()
        w = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.AppendMode)
        WriteRow(w, 2, "added", 2D)
        w.Cleanup()
        Assert.Equal(2, System.IO.File.ReadAllLines(file).Length)

        w = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.InitForFileWrite)
        WriteRow(w, 3, "new", 3D)
        w.Cleanup()
        Assert.Equal(New String() {"3,""new"",3"}, System.IO.File.ReadAllLines(file))
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AFileOfHeadingsOnly_ReadsBackAsNoRows()
        Dim file As String = TempFile()
        Dim w As CRTextClass = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.InitForFileWrite)
        Assert.True(w.WriteColumnHeaders())
        w.Cleanup()

        Dim r As CRTextClass = Open(file, CRTextClass.LayoutTypes.Delimited, CRTextClass.InitTypes.ReadOnly)
        r.FirstRecordIsHeadings = True
        Dim dt As DataTable = r.GetDataTable()
        r.Cleanup()
        Assert.NotNull(dt)
        Assert.Equal(0, dt.Rows.Count)
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AppendMode_InUtf8_PutsNoByteOrderMarkBeforeTheAddedRow()
        Dim file As String = TempFile()
        For Each mode As CRTextClass.InitTypes In {CRTextClass.InitTypes.InitForFileWrite, CRTextClass.InitTypes.AppendMode}
            Dim w As New CRTextClass(file, Layout()) With {.TextEncoding = System.Text.Encoding.UTF8, .TextDelimiter = CRTextClass.DelimiterTypes.Comma}
            Assert.True(w.Initialize(mode), w.LastError)
            WriteRow(w, If(mode = CRTextClass.InitTypes.AppendMode, 2, 1), "Zoe", 1D)
            w.Cleanup()
        Next
        Assert.Equal(New String() {"1,Zoe,1", "2,Zoe,1"}, System.IO.File.ReadAllLines(file))
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Reading_AMissingFile_FailsWithItsReason()
        Dim txt As New CRTextClass(TempFile(), Layout())
        Assert.False(txt.Initialize(CRTextClass.InitTypes.ReadOnly))
        Assert.Equal("File does not exist", txt.LastError)
    End Sub

End Class
