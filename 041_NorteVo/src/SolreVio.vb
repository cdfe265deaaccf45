' Compresses text with GZip or Deflate and carries the result as a space-separated list of decimal
' byte values, then reverses the process. The constructor fixes the algorithm for the instance,
' and both directions use it. CompressString encodes the string as UTF-8, runs Compress and joins
' the bytes; DecompressString parses the numbers back into bytes, runs Decompress and decodes the
' result as UTF-8. Each Compress or Decompress call overwrites the shared size, ratio and
' elapsed-time fields, so the properties describe only the most recent operation.
Imports System.IO
Imports System.IO.Compression

Public Class SolreVio
    Enum CompressionTypes
        GZip
        Deflate
    End Enum

    Private m_CompressionType As CompressionTypes
    Private m_OriginalSize As Integer
    Private m_CompressedSize As Integer
    ''' <summary>
    ''' Output size as a percentage of input size for the last operation, rounded to two decimal
    ''' places.
    ''' </summary>
    Private m_CompressionRatio As Decimal
    Private m_ElapsedMilliSeconds As Long

    Public Sub New(ByVal CompressionType As CompressionTypes)
        m_CompressionType = CompressionType
    End Sub

    Public Property OriginalSize() As Integer
        Get
            Return m_OriginalSize
        End Get
        Set(ByVal Value As Integer)
            m_OriginalSize = Value
        End Set
    End Property

    Public Property CompressedSize() As Integer
        Get
            Return m_CompressedSize
        End Get
        Set(ByVal Value As Integer)
            m_CompressedSize = Value
        End Set
    End Property

    Public Property CompressionRatio() As Decimal
        Get
            Return m_CompressionRatio
        End Get
        Set(ByVal Value As Decimal)
            m_CompressionRatio = Value
        End Set
    End Property

    Public Property ElapsedMilliSeconds() As System.Int64
        Get
            Return m_ElapsedMilliSeconds
        End Get
        Set(ByVal Value As System.Int64)
            m_ElapsedMilliSeconds = Value
        End Set
    End Property

    Public Function CompressString(ByVal StringToCompress As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim byteCompress() As Byte

        byteCompress = Compress(m_CompressionType, System.Text.UTF8Encoding.UTF8.GetBytes(StringToCompress))

        ' Each byte becomes its decimal value with one space between values and none at the end,
        ' e.g. bytes 5 and 200 give "5 200".
        For i As Integer = 0 To byteCompress.Length - 1
            If i <> byteCompress.Length - 1 Then
                sb.Append(byteCompress(i) & " ")
            Else
                sb.Append(byteCompress(i))
            End If
        Next
        Return sb.ToString
    End Function

    Public Function DecompressString(ByVal StringToDecompress As String) As String
        ' The split matches CompressString's single-space separator; each piece must parse as a
        ' value from 0 to 255, or Convert.ToByte throws.
        Dim aStrings As String() = StringToDecompress.Split(" ")
        Dim byteUncompress(aStrings.Length - 1) As Byte

        For iLoop As Integer = 0 To aStrings.Length - 1
            byteUncompress(iLoop) = System.Convert.ToByte(aStrings(iLoop))
        Next

        Return System.Text.UTF8Encoding.UTF8.GetString(Decompress(m_CompressionType, byteUncompress))
    End Function

    Private Function Compress(ByVal algo As CompressionTypes, ByVal data() As Byte) As Byte()
        Try
            Dim msCompressedData As System.IO.MemoryStream
            With New System.Diagnostics.Stopwatch
                msCompressedData = New System.IO.MemoryStream()
                Dim csCompress As Stream = Nothing

                .Start()
                If algo = CompressionTypes.GZip Then
                    ' The output stream is left open (True), so closing the compressor flushes its
                    ' remaining data into the memory stream, which can still be measured and read
                    ' afterwards.
                    csCompress = New GZipStream(msCompressedData, CompressionMode.Compress, True)
                ElseIf algo = CompressionTypes.Deflate Then
                    csCompress = New DeflateStream(msCompressedData, CompressionMode.Compress, True)
                End If
                csCompress.Write(data, 0, data.Length)
                csCompress.Close()
                .Stop()

                Dim dPercent As Decimal
                ' Empty input leaves the ratio at 0; otherwise, e.g., 200 bytes compressed to 50
                ' gives 25.00.
                If data.Length > 0 Then
                    dPercent = Math.Round((msCompressedData.Length / data.Length) * 100, 2)
                End If
                m_OriginalSize = data.Length
                m_CompressedSize = msCompressedData.Length
                m_CompressionRatio = dPercent
                m_ElapsedMilliSeconds = .ElapsedMilliseconds

                ' Rewinds the stream so all of the compressed data is copied into an array sized
                ' to its length.
                msCompressedData.Position = 0
                Dim byteReturn(msCompressedData.Length - 1) As Byte
                msCompressedData.Read(byteReturn, 0, msCompressedData.Length)
                Return byteReturn
            End With

        Catch ex As Exception
            ' On failure the exception text is shown in a message box and the caller receives
            ' Nothing.
            MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Private Function Decompress(ByVal algo As CompressionTypes, ByVal data() As Byte) As Byte()
        Try
            Dim msCompressedData As System.IO.MemoryStream
            With New System.Diagnostics.Stopwatch
                msCompressedData = New System.IO.MemoryStream(data)
                Dim csDecompress As Stream = Nothing

                .Start()
                If algo = CompressionTypes.GZip Then
                    csDecompress = New GZipStream(msCompressedData, CompressionMode.Decompress, True)
                ElseIf algo = CompressionTypes.Deflate Then
                    csDecompress = New DeflateStream(msCompressedData, CompressionMode.Decompress, True)
                End If

                Dim byteReturn As Byte()
                Try
                    ' The compressed length serves as the read block size, since the decompressed
                    ' size is not known beforehand.
                    byteReturn = RetrieveBytesFromStream(csDecompress, data.Length)
                Finally
                    csDecompress.Close()
                End Try
                .Stop()

                Dim dPercent As Decimal
                ' Here the ratio is decompressed size over compressed size, so 50 bytes expanding
                ' to 200 gives 400.00, and OriginalSize holds the decompressed length.
                dPercent = Math.Round((byteReturn.Length / msCompressedData.Length) * 100, 2)
                m_OriginalSize = byteReturn.Length
                m_CompressedSize = msCompressedData.Length
                m_CompressionRatio = dPercent
                m_ElapsedMilliSeconds = .ElapsedMilliseconds

                Return byteReturn
            End With

        Catch ex As Exception
            ' Unlike Compress, this method rethrows the exception after showing the message box.
            MsgBox(ex.ToString)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads a stream to its end into one array and grows the buffer by one block before each read.
    ''' With a block of 10 and 25 bytes available, reads of 10, 10 and 5 bring the total to 25, the
    ''' next read returns 0, and the buffer is cut to indices 0 to 24. A stream with no data gives
    ''' an empty array.
    ''' </summary>
    Private Function RetrieveBytesFromStream(ByVal stream As System.IO.Stream, ByVal bytesblock As Integer) As Byte()
        Dim bytesread As Integer, totalread As Integer = 0
        Dim buffer() As Byte
        While (True)
            ' Leaves room for a full block after the bytes already read; the final resize removes
            ' the unused elements.
            ReDim Preserve buffer(0 To totalread + bytesblock)
            bytesread = stream.Read(buffer, totalread, bytesblock)
            If bytesread = 0 Then Exit While
            totalread += bytesread
        End While
        ReDim Preserve buffer(0 To totalread - 1)
        Return buffer
    End Function

End Class
