' Converts a ForecastDefinition to and from XML, either as a string or as a file on disk. The text
' path keeps the current document in m_Document, so SerializeToText needs one set first, either by
' the constructor or by a successful DeserializeFromText. Save and Open reach the file through
' GetLockedFileHandle, which retries the open once a second and leaves the stream in the shared
' infile_stream field. Both call Cleanup before and after their work so that field is closed and
' cleared between operations.
Imports System
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Threading

Public Class ForecastDefinitionFile
    Private infile_stream As FileStream
    ''' <summary>
    ''' Counts failed open attempts, not seconds, though each failure also sleeps one second.
    ''' </summary>
    Private m_FileTimeout As Int32 = 30
    Private m_Document As ForecastDefinition = Nothing
    ''' <summary>
    ''' Read only by DeserializeFromText, which treats Nothing or blank as ISO-8859-1 and a numeric
    ''' string as a code page number.
    ''' </summary>
    Private m_Encoding As String

    Public Sub New()
        infile_stream = Nothing
        m_Encoding = Nothing
    End Sub
    Public Sub New(ByVal Def As ForecastDefinition)
        'sets the forecast definition
        m_Document = Def
        m_Encoding = Nothing

    End Sub
    ''' <summary>
    ''' Can be called when nothing is open. Errors while flushing or closing are swallowed, and the
    ''' Finally always clears the field so the next open starts fresh.
    ''' </summary>
    Public Sub Cleanup()
        Try
            If Not infile_stream Is Nothing Then
                infile_stream.Flush()
                infile_stream.Close()
                infile_stream.Dispose()
            End If
        Catch ex As Exception
        Finally
            infile_stream = Nothing
        End Try
    End Sub
    Public Function SerializeToText() As String
        Dim ms As MemoryStream = Nothing
        Dim xser As XmlSerializer = Nothing
        Dim retval As String = ""

        ' Checked before the Try, so this exception is not routed through the Catch below.
        If m_Document Is Nothing Then Throw New Exception("Document is null")

        Try

            ' Called before serializing, matching InitializeSerializedMembers, which
            ' DeserializeFromText calls after deserializing.
            m_Document.SyncronizeSerializedMembers()

            ms = New MemoryStream

            'Create an XmlSerializer for the ForecastDefinition type.
            xser = New XmlSerializer(GetType(ForecastDefinition))

            'Serialize ForecastDefinition to memory stream.
            xser.Serialize(ms, m_Document)
            ' The bytes are decoded as UTF-8 by MemoryStreamToText.
            retval = Me.MemoryStreamToText(ms)

        Catch ex As Exception
            ms = Nothing
            Throw ex
        Finally
            xser = Nothing
            ms = Nothing
        End Try

        Return retval

    End Function
    Public Function DeserializeFromText(ByVal XMLText As String) As ForecastDefinition
        Dim xser As XmlSerializer

        Try
            ' Nothing or whitespace falls back to ISO-8859-1. A value such as "1252" goes to the
            ' code page overload instead of the name overload.
            If Me.m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
            If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"
            Dim enc As Encoding
            If IsNumeric(m_Encoding) Then
                enc = System.Text.Encoding.GetEncoding(CType(m_Encoding, Integer))
            Else
                enc = System.Text.Encoding.GetEncoding(m_Encoding)
            End If
            'Create an XmlSerializer for the ForecastDefinition type.
            xser = New XmlSerializer(GetType(ForecastDefinition))
            'Deserialize the ForecastDefinition from the text.
            m_Document = CType(xser.Deserialize(New StringReader(XMLText)), ForecastDefinition)
            ' The freshly loaded document is not marked as modified.
            If Not (m_Document Is Nothing) Then
                m_Document.InitializeSerializedMembers()
                m_Document.IsDirty = False
            End If

        Catch ex As Exception
            ' Clears the previous document as well, so a later SerializeToText throws "Document is
            ' null".
            m_Document = Nothing
            Throw ex
        Finally
            xser = Nothing
        End Try

        Return m_Document

    End Function
    Public Function MemoryStreamToText(ByVal ms As MemoryStream) As String
        Dim buf() As Byte
        Dim str_XML As String = ""

        If ms Is Nothing Then Return ""

        ' A zero-length stream gives ReDim buf(-1), an empty array, so GetString returns "".
        ReDim buf(CInt(ms.Length - 1))

        ' Rewinds first, because Serialize leaves the position at the end of the written data.
        ms.Position = 0
        ms.Read(buf, 0, CInt(ms.Length))

        str_XML = Encoding.UTF8.GetString(buf)

        Return str_XML

    End Function

    Public Function Save(ByVal sFileName As String, ByVal Def As ForecastDefinition) As Boolean

        Dim sw As StreamWriter = Nothing
        Dim enc As Encoding
        Dim sEnc As String = Nothing
        Dim bRet As Boolean = False

        Try
            Me.Cleanup()

            ' FileMode.Create truncates an existing file. If the open times out, Save returns
            ' False instead of throwing.
            If GetLockedFileHandle(sFileName, FileMode.Create, FileAccess.ReadWrite) Then
                ' sEnc starts as Nothing, so this path writes with ISO-8859-1.
                If sEnc Is Nothing Then sEnc = "ISO-8859-1"
                If sEnc.Trim = "" Then sEnc = "ISO-8859-1"
                If IsNumeric(sEnc) Then
                    enc = System.Text.Encoding.GetEncoding(CType(sEnc, Integer))
                Else
                    enc = System.Text.Encoding.GetEncoding(sEnc)
                End If
                sw = New StreamWriter(infile_stream, enc)

                Dim xser As XmlSerializer = New XmlSerializer(GetType(ForecastDefinition))
                xser.Serialize(sw, Def)
                bRet = True
            Else : bRet = False
            End If

        Catch ex As Exception
            bRet = False
            Throw ex

        Finally
            sw = Nothing
            ' Closes the stream that the StreamWriter wrapped.
            Me.Cleanup()
        End Try

        Return bRet

    End Function

    Public Function Open(ByVal sFileName As String) As ForecastDefinition

        Dim sr As StreamReader = Nothing
        Dim Def As ForecastDefinition = Nothing
        Dim enc As Encoding
        Dim sEnc As String = Nothing
        Dim bRet As Boolean = False

        Def = Nothing
        Me.Cleanup()

        Try

            ' On timeout Open returns Nothing, with no exception.
            If GetLockedFileHandle(sFileName, FileMode.Open, FileAccess.Read) Then

                If Not infile_stream Is Nothing Then
                    If sEnc Is Nothing Then sEnc = "ISO-8859-1"
                    If sEnc.Trim = "" Then sEnc = "ISO-8859-1"
                    If IsNumeric(sEnc) Then
                        enc = System.Text.Encoding.GetEncoding(CType(sEnc, Integer))
                    Else
                        enc = System.Text.Encoding.GetEncoding(sEnc)
                    End If

                    sr = New StreamReader(infile_stream, enc)

                    Dim xser As XmlSerializer = New XmlSerializer(GetType(ForecastDefinition))
                    ' Unlike DeserializeFromText, this leaves m_Document untouched and does not
                    ' call InitializeSerializedMembers.
                    Def = CType(xser.Deserialize(sr), ForecastDefinition)
                    bRet = True
                Else : bRet = False
                End If
            End If  'If file exists

        Catch ex As Exception
            bRet = False
            Def = Nothing
            Throw ex

        Finally
            Me.Cleanup()
            sr = Nothing
        End Try

        Return Def

    End Function

    ''' <summary>
    ''' On success the opened stream is left in infile_stream for the caller, which must later call
    ''' Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal m_FileName As String, _
                                         ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim waiting As Boolean = True
        Dim timeouts As Int32 = 0
        Dim gotFile As Boolean = False

        'Open or Create file in greedy mode: Lock it down!

        Do While waiting = True
            Try
                ' FileShare.ReadWrite still lets other handles read and write the file while it is
                ' open here.
                infile_stream = New FileStream(m_FileName, fm, fa, FileShare.ReadWrite)
                gotFile = True
                waiting = False
            Catch ex As Exception
                infile_stream = Nothing
                waiting = True
            Finally
                ' Each failure adds one and sleeps one second. After the 31st failure timeouts is
                ' 31, which is greater than 30, so the loop ends and False is returned.
                If gotFile = False Then
                    timeouts += 1
                    System.Threading.Thread.Sleep(1000)
                    If timeouts > Me.m_FileTimeout Then waiting = False
                Else : waiting = False
                End If
            End Try
        Loop

        ' A final guard so that True is never returned without a stream.
        If infile_stream Is Nothing Then gotFile = False

        Return gotFile

    End Function
End Class
