Option Strict On

Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' An EDI schema: the tree of segments, each with its elements, as read from the schema XML file.
''' </summary>
<Serializable()> _
Public Class Message

    Public Segments As Segments

    Public Sub New()
        Segments = New Segments()
    End Sub

    ''' <summary>
    ''' Reads a schema file written as this class's XML and returns it as a new Message.
    ''' </summary>
    Public Function Deserialize(ByVal SchemaFile As String) As Message
        Dim serializer As New XmlSerializer(GetType(Message))
        Using stream As New FileStream(SchemaFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            Return CType(serializer.Deserialize(stream), Message)
        End Using
    End Function

    ''' <summary>
    ''' Sets seg to the first segment, depth-first, whose startTag is startTag, or to Nothing when
    ''' none has it: Segment's own search, run over the top-level segments.
    ''' </summary>
    Public Sub GetSegmentByStartTag(ByVal startTag As String, ByRef seg As Segment)
        Dim root As New Segment()
        root.Segments = Segments
        seg = root.GetSegmentByStartTag(startTag)
    End Sub
End Class
