' Moves data between streams, files, strings and images, and frames objects for sending over a
' stream. WriteObject serializes with BinaryFormatter into memory, then writes an 8-byte
' little-endian length with WriteLong, followed by the bytes. ReadObject reads that length with
' ReadLong and then reads exactly that many bytes back. Both sides install the same TreeNode
' surrogate selector, so tree nodes are written and rebuilt as nested arrays, and a reader and
' writer must agree on it.
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms

Public Module StreamHelper

    ''' <summary>
    ''' Copies in 4096-byte chunks from the source's current position until Read returns 0, so an
    ''' empty or already-consumed source writes nothing.
    ''' </summary>
    Public Sub Copy(ByVal source As Stream, ByVal target As Stream)
        Dim buffer As Byte() = New Byte(4095) {}
        Dim numRead As Integer = source.Read(buffer, 0, buffer.Length)

        Do While numRead > 0
            target.Write(buffer, 0, numRead)
            numRead = source.Read(buffer, 0, buffer.Length)
        Loop
    End Sub

    Public Sub SaveToFile(ByVal source As Stream, ByVal fileName As String)
        ' File.Create replaces any existing file, and the Finally closes it even when the copy
        ' throws.
        Dim fs As FileStream = File.Create(fileName)
        Try
            Copy(source, fs)
        Finally
            fs.Close()
        End Try
    End Sub

    Public Sub AppendToFile(ByVal source As Stream, ByVal fileName As String)
        ' FileMode.Append creates the file when it is absent and writes after any existing
        ' content.
        Dim fs As FileStream = File.Open(fileName, FileMode.Append)
        Try
            Copy(source, fs)
        Finally
            fs.Close()
        End Try
    End Sub

    Public Function ConvertToString(ByVal source As Stream) As String
        ' Sizes the buffer from the stream's total Length and decodes it as ASCII, so bytes above
        ' 127 do not come back as their original characters.
        Dim buffer As Byte() = New Byte(CInt(source.Length - 1)) {}
        source.Read(buffer, 0, buffer.Length)

        Return Encoding.ASCII.GetString(buffer)
    End Function

    Public Function ConvertToImage(ByVal source As Stream) As Image
        ' The source is copied into a fresh memory stream and rewound, so the image depends
        ' neither on the source staying open nor on it being seekable.
        Dim target As New MemoryStream()
        Copy(source, target)

        target.Position = 0
        ' The image reads from target for its lifetime, so target stays open.
        Return Image.FromStream(target)
    End Function

    Public Sub WriteLong(ByVal data As Long, ByVal target As Stream)
        ' Writes the 8 bytes least significant first; each byte is masked and divided by its place
        ' value, so 258 (&H102) gives bytes 2, 1, then six zeros, and the top byte is taken by
        ' shifting.
        Dim data8 As Byte() = New Byte(7) {}
        data8(0) = CByte((data And 255) / 1)
        data8(1) = CByte((data And &HFF00) / &H100)
        data8(2) = CByte((data And &HFF0000) / &H10000)
        data8(3) = CByte((data And &HFF000000L) / &H1000000)
        data8(4) = CByte((data And &HFF00000000) / &H100000000)
        data8(5) = CByte((data And &HFF0000000000) / &H10000000000)
        data8(6) = CByte((data And &HFF000000000000) / &H1000000000000)
        data8(7) = CByte((data >> 56) And &HFF)

        target.Write(data8, 0, 8)
    End Sub

    Public Function ReadLong(ByVal source As Stream) As Long
        ' Loops because one Read may return fewer than 8 bytes; if the stream ends early, the
        ' remaining bytes stay zero.
        Dim data8 As Byte() = New Byte(7) {}
        Dim offset As Integer = 0
        Do While offset < 8
            Dim numRead As Integer = source.Read(data8, offset, 8 - offset)
            If numRead <= 0 Then Exit Do
            offset += numRead
        Loop

        ' Rebuilds the value least significant byte first, mirroring WriteLong, so bytes 2, 1 and
        ' six zeros give 2 + 1 * 256 = 258.
        Dim data As Long
        data += data8(0) * CDbl(1)
        data += data8(1) * CDbl(&H100)
        data += data8(2) * CDbl(&H10000)
        data += data8(3) * CDbl(&H1000000)
        data += data8(4) * CDbl(&H100000000)
        data += data8(5) * CDbl(&H10000000000)
        data += data8(6) * CDbl(&H1000000000000)
        data += data8(7) * CDbl(&H100000000000000)

        Return data
    End Function

    Public Sub WriteObject(ByVal obj As Object, ByVal target As Stream)
        Dim buff As New MemoryStream
        ' The serialized form is buffered first so its length is known before anything reaches the
        ' target.
        Dim format As New BinaryFormatter With {.SurrogateSelector = TreeNodes()}

        format.Serialize(buff, obj)
        buff.Position = 0
        Dim length As Long = buff.Length

        ' The length prefix comes before the payload so ReadObject knows how many bytes on a
        ' shared stream belong to this object.
        WriteLong(length, target)
        buff.WriteTo(target)
        buff.Close()
    End Sub

    ''' <summary>
    ''' Mono's TreeNode writes its child nodes under names that its deserializing constructor does not read, so a job
    ''' tree (FILEIO_GETJOBSTREENODES) came back without its folders and jobs; tree nodes travel as nested arrays instead.
    ''' </summary>
    Private Class TreeNodeSurrogate
        Implements ISerializationSurrogate

        ''' <summary>
        ''' The element order of text, image index, selected image index, tag and children is the
        ''' contract Build reads back by position; children are flattened recursively the same way.
        ''' </summary>
        Private Shared Function Flat(ByVal n As TreeNode) As Object()
            Return New Object() {n.Text, n.ImageIndex, n.SelectedImageIndex, n.Tag, n.Nodes.Cast(Of TreeNode).Select(AddressOf Flat).ToArray}
        End Function

        Private Shared Function Build(ByVal f As Object()) As TreeNode
            ' Children are rebuilt depth-first in the order they were flattened, so sibling order
            ' survives the round trip.
            Dim n As New TreeNode(CStr(f(0)), CInt(f(1)), CInt(f(2))) With {.Tag = f(3)}
            For Each c As Object() In CType(f(4), Object())
                n.Nodes.Add(Build(c))
            Next
            Return n
        End Function

        Public Sub GetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializationSurrogate.GetObjectData
            info.AddValue("Node", Flat(CType(obj, TreeNode)))
        End Sub

        Public Function SetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal selector As ISurrogateSelector) As Object Implements ISerializationSurrogate.SetObjectData
            Return Build(CType(info.GetValue("Node", GetType(Object())), Object()))
        End Function
    End Class

    Private Function TreeNodes() As SurrogateSelector
        Dim s As New SurrogateSelector
        ' StreamingContextStates.All makes the surrogate apply whatever context the formatter is
        ' given.
        s.AddSurrogate(GetType(TreeNode), New StreamingContext(StreamingContextStates.All), New TreeNodeSurrogate)
        Return s
    End Function

    Public Function ReadObject(ByVal source As Stream) As Object
        Dim format As New BinaryFormatter With {.SurrogateSelector = TreeNodes()}

        ' Reads exactly the prefixed number of bytes so the next object on the stream starts where
        ' this one ends; a short stream leaves the rest of the buffer zero.
        Dim length As Long = ReadLong(source)
        Dim buffer As Byte() = New Byte(CInt(length - 1)) {}
        Dim offset As Integer = 0
        Do While offset < CInt(length)
            Dim numRead As Integer = source.Read(buffer, offset, CInt(length) - offset)
            If numRead <= 0 Then Exit Do
            offset += numRead
        Loop

        Dim buff As New MemoryStream(buffer)

        Dim obj As Object = Nothing

        ' Any deserialization failure is swallowed and the caller receives Nothing instead of an
        ' exception.
        Try
            obj = format.Deserialize(buff)
        Catch ex As Exception
        Finally
            buff.Close()
        End Try

        Return obj
    End Function

    ''' <summary>
    ''' Builds a report of the message, then the inner exception's message in brackets on a new
    ''' line, then the stack trace after a blank line; a Nothing exception gives an empty string.
    ''' </summary>
    Public Function ParseException(ByVal Ex As Exception) As String

        Dim strResult As String
        Dim strCRLF As String

        strCRLF = vbCrLf
        strResult = ""

        If Not Ex Is Nothing Then

            If Not Ex.Message Is Nothing Then
                strResult = Ex.Message 'this is the simple error message
            End If

            If Not Ex.InnerException Is Nothing Then
                'this error tends to be a bit more descriptive but not always
                'so this condition writes both errors
                strResult &= strCRLF & " [" & Ex.InnerException.Message & "]"
            End If

            If Not Ex.StackTrace Is Nothing Then
                strResult = strResult & strCRLF & strCRLF & Ex.StackTrace
                ' stack trace helps to identify location/cause/etc..
            End If

        End If

        Return strResult

    End Function

End Module
