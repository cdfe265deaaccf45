Imports System.IO

Namespace CRDocument

    ''' <summary>
    ''' Text-file helpers of the server and the client (both import XDoc.CRDocument): the server's sample of a text
    ''' file (SENDSAMPLETEXTFILE).
    ''' </summary>
    Public Class TextHelperFunctions

        ''' <summary>
        ''' The first NumRecords lines of a text file read in the given encoding (the system's default when none is given),
        ''' fewer when the file is shorter.
        ''' </summary>
        Public Function GetSampleData(ByVal FileName As String, ByVal FileEncoding As System.Text.Encoding, ByVal NumRecords As Long) As String()
            Dim lines As New List(Of String)
            Using reader As New StreamReader(FileName, If(FileEncoding, System.Text.Encoding.Default))
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing AndAlso lines.Count < NumRecords
                    lines.Add(line)
                    line = reader.ReadLine()
                End While
            End Using
            Return lines.ToArray()
        End Function

        ''' <summary>Writes the stream's text, in the given encoding, to FileName (replacing it).</summary>
        Public Sub WriteMemStreamToFile(ByVal FileName As String, ByVal FileEncoding As System.Text.Encoding, ByVal Stream As MemoryStream)
            File.WriteAllText(FileName, FileEncoding.GetString(Stream.ToArray()), FileEncoding)
        End Sub

        ''' <summary>
        ''' The rows of a fixed-width file (a job's cached output) laid out as the columns of Layout, read through
        ''' PelmeRix; WrapStrings marks the ends of the text values. The file's lock is waited for up to TimeoutInSeconds.
        ''' The Unsized columns share equally what the first line holds beyond the other columns (the cache job pads them all
        ''' to one width).
        ''' </summary>
        Public Function GetDataTable(ByVal Layout As DrataRa.CRStructure.CRFileStructure, ByVal FileEncoding As System.Text.Encoding, ByVal FileName As String,
                                     ByVal TimeoutInSeconds As Long, ByVal WrapStrings As Boolean) As DataTable
            Dim cols As New PelmeRix.CRTextFiles.CRTextFileStructure
            Dim sized As Integer = 0, unsizedCount As Integer = 0, wide As Integer = 0
            For Each f As DrataRa.CRStructure.FileStructure In Layout
                If Unsized(f) Then unsizedCount += 1 Else sized += f.ColumnSize
            Next
            If unsizedCount > 0 Then wide = (GetSampleData(FileName, FileEncoding, 1).Select(Function(l) l.Length).FirstOrDefault() - sized) \ unsizedCount
            For Each f As DrataRa.CRStructure.FileStructure In Layout
                cols.Add(f.AliasColumnName, f.ActualColumnName, f.IsKey, f.Datatype, If(Unsized(f), wide, f.ColumnSize), f.ColumnDecs)
            Next
            Dim text As New PelmeRix.CRTextFiles.CRTextClass(FileName, cols) With {.TextLayout = PelmeRix.CRTextFiles.CRTextClass.LayoutTypes.FixedWidth,
                .TextEncoding = FileEncoding, .FileTimeout = CInt(TimeoutInSeconds)}
            If Not text.Initialize(PelmeRix.CRTextFiles.CRTextClass.InitTypes.InitForFileRead) Then Throw New IOException(text.LastError)
            Try
                Return text.GetDataTable(WrapStrings)
            Finally
                text.Cleanup()
            End Try
        End Function

        ''' <summary>
        ''' A layout column with no declared length: the size that providers give text, varchar(max) and the like
        ''' (Integer.MaxValue), or none. Such a column cannot be padded to its size.
        ''' </summary>
        Friend Shared Function Unsized(ByVal f As DrataRa.CRStructure.FileStructure) As Boolean
            Return f.ColumnSize <= 0 OrElse f.ColumnSize = Integer.MaxValue
        End Function

    End Class

End Namespace
