Option Strict On

Imports System.IO
Imports System.Text

''' <summary>
''' Reads an EDI file one segment at a time. A segment ends at the EOL marker and its elements are
''' split at the delimiter; the first element is the segment id.
''' </summary>
Public Class EDITextParser

    Public Enum DelimiterTypes
        COMMA
        TAB
        OTHER
    End Enum

    ''' <summary>
    ''' NONE reads the whole file as one segment.
    ''' </summary>
    Public Enum EOLMarkers
        NONE
        LF
        CR
        CRLF
        OTHER
    End Enum

    Private m_EdiFile As String
    Private m_Reader As StreamReader
    Private m_EOL As String
    Private m_Delimiter As Char
    Private m_CurrentSegment As String = ""

    Public Property EOLMarker As EOLMarkers
    ''' <summary>
    ''' The character code of the EOL marker, as decimal text, when EOLMarker is OTHER.
    ''' </summary>
    Public Property EOLMarkerOther As String
    Public Property TextDelimiter As DelimiterTypes
    ''' <summary>
    ''' The character code of the delimiter when TextDelimiter is OTHER.
    ''' </summary>
    Public Property TextDelimiterOther As Integer

    Public Sub New(ByVal EdiFile As String)
        m_EdiFile = EdiFile
    End Sub

    ''' <summary>
    ''' The id of the segment that GetNext read last, trimmed, or "" when it had none.
    ''' </summary>
    Public ReadOnly Property CurrentSegment() As String
        Get
            Return m_CurrentSegment
        End Get
    End Property

    ''' <summary>
    ''' Opens the file (code page 1252) with the marker and delimiter set at this point.
    ''' </summary>
    Public Sub Initialize()
        Select Case EOLMarker
            Case EOLMarkers.LF : m_EOL = vbLf
            Case EOLMarkers.CR : m_EOL = vbCr
            Case EOLMarkers.CRLF : m_EOL = vbCrLf
            Case EOLMarkers.OTHER : m_EOL = ChrW(CInt(EOLMarkerOther))
            Case Else : m_EOL = ""
        End Select
        Select Case TextDelimiter
            Case DelimiterTypes.TAB : m_Delimiter = CChar(vbTab)
            Case DelimiterTypes.OTHER : m_Delimiter = ChrW(TextDelimiterOther)
            Case Else : m_Delimiter = ","c
        End Select
        Cleanup()
        m_Reader = New StreamReader(m_EdiFile, Encoding.GetEncoding(1252))
    End Sub

    ''' <summary>
    ''' Returns the elements of the next segment, or Nothing at the end of the file.
    ''' </summary>
    Public Function GetNext() As String()
        m_CurrentSegment = ""
        If m_Reader Is Nothing Then Return Nothing
        Dim sb As New StringBuilder()
        Dim c As Integer = m_Reader.Read()
        If c = -1 Then Return Nothing
        Do While c <> -1
            sb.Append(ChrW(c))
            If m_EOL.Length > 0 AndAlso sb.Length >= m_EOL.Length AndAlso sb.ToString(sb.Length - m_EOL.Length, m_EOL.Length) = m_EOL Then
                sb.Length -= m_EOL.Length
                Exit Do
            End If
            c = m_Reader.Read()
        Loop
        Dim fields() As String = sb.ToString().Split(m_Delimiter)
        m_CurrentSegment = fields(0).Trim()
        Return fields
    End Function

    Public Sub Cleanup()
        If m_Reader IsNot Nothing Then
            m_Reader.Close()
            m_Reader = Nothing
        End If
    End Sub
End Class
