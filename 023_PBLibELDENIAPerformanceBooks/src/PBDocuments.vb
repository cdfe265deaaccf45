Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Holds one report document (Reports.report), the text the web service stores as a performance
''' book report file.
''' </summary>
Public Class PBReport
    Inherits PBDocument(Of Reports.report)
End Class

''' <summary>
''' Holds one tab navigation document (TabNavigation.tabs), the text the web service stores as a
''' performance book tab file.
''' </summary>
Public Class PBTabNavigation
    Inherits PBDocument(Of TabNavigation.tabs)
End Class

''' <summary>
''' Turns a document into XML text (UTF-8, no byte order mark) and back with XmlSerializer.
''' </summary>
Public MustInherit Class PBDocument(Of T As Class)
    Private m_Document As T

    Public Property Document() As T
        Get
            Return m_Document
        End Get
        Set(ByVal Value As T)
            m_Document = Value
        End Set
    End Property

    Public Function SerializeToText() As String
        If m_Document Is Nothing Then
            Throw New Exception("Document is null")
        End If
        Dim ms As New MemoryStream
        Dim wr As New StreamWriter(ms, New System.Text.UTF8Encoding(False))
        Dim ser As New XmlSerializer(GetType(T))
        ser.Serialize(wr, m_Document)
        wr.Flush()
        Return System.Text.Encoding.UTF8.GetString(ms.ToArray())
    End Function

    ''' <summary>
    ''' On failure Document is left Nothing and the exception is passed on.
    ''' </summary>
    Public Function DeserializeFromText(ByVal XMLText As String) As T
        Dim ser As New XmlSerializer(GetType(T))
        m_Document = Nothing
        m_Document = CType(ser.Deserialize(New StringReader(XMLText)), T)
        Return m_Document
    End Function
End Class
