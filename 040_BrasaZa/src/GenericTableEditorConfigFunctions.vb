' Loads and saves a GenericTableEditorConfig object as XML, either to a string or to the file
' named in m_FileName. ReadEditorConfigFile and WriteEditorConfigFile first get the shared
' infile_stream through GetLockedFileHandle, which retries once a second until the file opens or
' the timeout runs out. They then wrap that stream in a reader or writer using the encoding
' resolved from m_Encoding, and release it through Cleanup. FileImport and FileExport set
' m_FileName, from an argument or a save dialog, before calling them, and pass exceptions to
' ProcessException. Standalone helpers read and write plain text files and format exception
' details.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports NorteVo

Public Class GenericTableEditorConfigFunctions

    ''' <summary>
    ''' The config being converted; each successful read replaces it, and a failed read or parse
    ''' sets it to Nothing.
    ''' </summary>
    Private m_Document As GenericTableEditorConfig
    ''' <summary>
    ''' Single stream shared by the read and write paths; only GetLockedFileHandle opens it and only
    ''' Cleanup clears it, and both paths call Cleanup before opening a new one.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_FileName As String
    ''' <summary>
    ''' Number of one-second retries GetLockedFileHandle makes after failed opens; 30 gives up to 31
    ''' attempts.
    ''' </summary>
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' Encoding name or numeric code page; Nothing or blank becomes ISO-8859-1 when used and is
    ''' stored back, so that default stays after the first resolution.
    ''' </summary>
    Private m_Encoding As String

    Public Sub New(ByVal Config As GenericTableEditorConfig)
        m_Document = Config
        m_Encoding = Nothing
        m_FileName = ""
        m_FileTimeout = 30
    End Sub

    ''' <summary>
    ''' Closes the shared stream and clears the field even if closing throws, so the next open
    ''' starts fresh; with nothing open it does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If infile_stream IsNot Nothing Then
            Try
                infile_stream.Close()
                infile_stream.Dispose()
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Serializes into memory and decodes the bytes as UTF-8, the encoding XmlSerializer uses when
    ''' writing to a bare stream; throws when no document is held.
    ''' </summary>
    Public Function SerializeToText() As String
        Dim ms As MemoryStream
        Dim ser As XmlSerializer

        Dim xml_text As String = ""

        If m_Document Is Nothing Then
            Throw New System.Exception("Document is null")
        End If

        Try

            ms = New MemoryStream()
            ser = New XmlSerializer(GetType(GenericTableEditorConfig))

            ser.Serialize(ms, m_Document)
            xml_text = MemoryStreamToText(ms)

        Catch ex As Exception

            ms = Nothing
            Throw ex
        Finally
            ser = Nothing
            ms = Nothing
        End Try

        Return xml_text

    End Function

    ''' <summary>
    ''' Parses XMLText and makes the result the held document; the text is read as a string, so no
    ''' byte decoding takes place. A parse error, or an m_Encoding value GetEncoding rejects, sets
    ''' the document to Nothing and is rethrown.
    ''' </summary>
    Public Function DeserializeFromText(ByVal XMLText As String) As GenericTableEditorConfig
        Dim ser As XmlSerializer
        Dim enc As Text.Encoding

        Try

            If m_Encoding Is Nothing Then
                m_Encoding = "ISO-8859-1"
            End If

            If m_Encoding.Trim() = "" Then
                m_Encoding = "ISO-8859-1"
            End If

            ' A numeric string is taken as a code page, so "1252" calls GetEncoding(1252); any
            ' other text, such as "utf-8", is looked up by name.
            If IsNumeric(m_Encoding) Then
                enc = Text.Encoding.GetEncoding(CInt(m_Encoding))
            Else
                enc = Text.Encoding.GetEncoding(m_Encoding)
            End If

            ser = New XmlSerializer(GetType(GenericTableEditorConfig))

            m_Document = CType(ser.Deserialize(New StringReader(XMLText)), GenericTableEditorConfig)

        Catch ex As Exception
            m_Document = Nothing
            Throw ex
        Finally
            ser = Nothing
        End Try

        Return m_Document
    End Function

    ''' <summary>
    ''' Copies the whole stream from position 0, wherever it was left; Nothing gives an empty
    ''' string, and an empty stream gives a zero-length array and so an empty string.
    ''' </summary>
    Public Function MemoryStreamToText(ByVal ms As MemoryStream) As String
        Dim bytes() As Byte

        If ms Is Nothing Then Return ""

        ReDim bytes(CInt(ms.Length - 1))
        ' Serialize leaves the position at the end, so it must be rewound or nothing would be
        ' read.
        ms.Position = 0
        ms.Read(bytes, 0, CInt(ms.Length))

        Return Encoding.UTF8.GetString(bytes)

    End Function

    ''' <summary>
    ''' Returns False without throwing when the file cannot be opened within the retry window; bad
    ''' encodings or invalid XML clear the document and are rethrown, and the handle is released in
    ''' every case.
    ''' </summary>
    Public Function ReadEditorConfigFile() As Boolean
        Dim sr As StreamReader = Nothing
        Dim enc As Encoding
        Dim Success As Boolean

        Success = False
        m_Document = Nothing
        ' Drops any handle left from an earlier call before GetLockedFileHandle overwrites the
        ' field.
        Cleanup()

        Try

            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                If infile_stream IsNot Nothing Then

                    If m_Encoding Is Nothing Then
                        m_Encoding = "ISO-8859-1"
                    End If

                    If m_Encoding.Trim = "" Then
                        m_Encoding = "ISO-8859-1"
                    End If

                    If IsNumeric(m_Encoding) Then
                        enc = Encoding.GetEncoding(CInt(m_Encoding))
                    Else
                        enc = Encoding.GetEncoding(m_Encoding)
                    End If

                    sr = New StreamReader(infile_stream, enc)
                    Dim ser As New XmlSerializer(GetType(GenericTableEditorConfig))
                    m_Document = CType(ser.Deserialize(sr), GenericTableEditorConfig)
                    Success = True
                Else
                    Success = False
                End If
            End If

        Catch ex As Exception
            Success = False
            m_Document = Nothing
            Cleanup()
            Throw ex
        Finally
            ' Closing the reader also closes infile_stream; the Cleanup after it then only clears
            ' the field.
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
                sr = Nothing
            End If
            Cleanup()
        End Try

        Return Success
    End Function

    ''' <summary>
    ''' FileMode.Create makes or truncates the file at m_FileName, then m_Document is written with
    ''' the resolved encoding; returns False if the file cannot be opened in time.
    ''' </summary>
    Public Function WriteEditorConfigFile() As Boolean
        Dim sw As StreamWriter = Nothing
        Dim Success As Boolean = False
        Dim enc As Encoding

        Try

            Cleanup()

            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then

                If m_Encoding Is Nothing Then
                    m_Encoding = "ISO-8859-1"
                End If

                If m_Encoding.Trim = "" Then
                    m_Encoding = "ISO-8859-1"
                End If

                If IsNumeric(m_Encoding) Then
                    enc = Encoding.GetEncoding(CInt(m_Encoding))
                Else
                    enc = Encoding.GetEncoding(m_Encoding)
                End If

                sw = New StreamWriter(infile_stream, enc)
                Dim ser As New XmlSerializer(GetType(GenericTableEditorConfig))
                ser.Serialize(sw, m_Document)
                Success = True
            Else
                Success = False
            End If

        Catch ex As Exception
            Success = False
            Cleanup()
            Throw ex
        Finally
            ' The writer is flushed and closed before Cleanup so its buffered XML reaches
            ' infile_stream while that stream is still open.
            If sw IsNot Nothing Then
                sw.Flush()
                sw.Close()
                sw.Dispose()
                sw = Nothing
            End If
            Cleanup()
        End Try

        Return Success
    End Function

    ''' <summary>
    ''' Opens m_FileName with read and write sharing, leaving the stream in infile_stream for the
    ''' caller. Trace with m_FileTimeout = 30: failure n sets CurTime to n and sleeps one second,
    ''' and after failure 31 the test 31 &gt; 30 ends the loop, so it gives up after about 31
    ''' seconds.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim waiting As Boolean = True
        Dim Success As Boolean = False
        Dim CurTime As Integer = 0

        While waiting = True
            Try
                infile_stream = New FileStream(m_FileName, fm, fa, FileShare.ReadWrite)
                Success = True
                waiting = False
            Catch ex As Exception
                infile_stream = Nothing
                waiting = True
            Finally
                If Success = False Then
                    CurTime = CurTime + 1
                    Thread.Sleep(1000)
                    If CurTime > m_FileTimeout Then
                        waiting = False
                    End If
                Else
                    waiting = False
                End If
            End Try
        End While

        If infile_stream Is Nothing Then
            Success = False
        End If

        Return Success
    End Function

    ''' <summary>
    ''' Sets the file to read, then loads it; the Boolean result is dropped, and exceptions go to
    ''' ProcessException rather than to the caller.
    ''' </summary>
    Public Sub FileImport(ByVal XMLFileName As String)
        Try

            m_FileName = XMLFileName
            ReadEditorConfigFile()

        Catch ex As Exception
            Call ProcessException(ex, "FileImport")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the file is written or the user cancels. False is returned when the file
    ''' could not be opened in time, or on an exception, whose error is then shown in a message box.
    ''' </summary>
    Public Function FileExport() As Boolean
        Dim msg As String
        Dim fileDialog As New SaveFileDialog()
        Dim Success As Boolean = True

        Try

            fileDialog.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
            fileDialog.FilterIndex = 1
            fileDialog.RestoreDirectory = True

            If (fileDialog.ShowDialog() = DialogResult.OK) Then
                ' The chosen path also becomes the target of later reads and writes on this
                ' instance.
                m_FileName = fileDialog.FileName
                Success = WriteEditorConfigFile()
            End If

        Catch ex As Exception
            Success = False
            msg = ProcessException(ex, "FileExport")
            bsMessageBox(msg, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return Success
    End Function


    ''' <summary>
    ''' Writes sOutput to sFile through an exclusive handle that overwrites the file, using
    ''' StreamWriter's default UTF-8; returns True or throws.
    ''' </summary>
    Public Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
        Dim ofrs As FileStream = Nothing
        Dim oofr As StreamWriter = Nothing

        Try
            ofrs = New FileStream(sFile, FileMode.Create, FileAccess.Write, FileShare.None)
            oofr = New StreamWriter(ofrs)

            oofr.Write(sOutput)
            oofr.Flush()
        Catch ex As Exception
            Throw ex
        Finally
            If oofr IsNot Nothing Then
                oofr.Close()
                oofr = Nothing
            End If

            ' The writer's Close already closed this stream, and closing it again has no effect.
            If ofrs IsNot Nothing Then
                ofrs.Close()
                ofrs = Nothing
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Reads the whole file as text, letting StreamReader detect a byte order mark and otherwise
    ''' assume UTF-8; a missing file throws before any stream opens, with the path in the message.
    ''' </summary>
    Public Function ReadTextFile(ByVal sFile As String) As String
        Dim ifs As FileStream = Nothing
        Dim ifr As StreamReader = Nothing
        Dim sOutput As String = ""

        sOutput = ""

        If Not File.Exists(sFile) Then
            Throw New Exception("File not found [" & sFile & "]")
        End If

        Try
            ifs = New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            ifr = New StreamReader(ifs)
            sOutput = ifr.ReadToEnd()

        Catch ex As Exception
            Throw ex
        Finally

            If ifr IsNot Nothing Then
                ifr.Close()
                ifr = Nothing
            End If

            If ifs IsNot Nothing Then
                ifs.Close()
                ifs = Nothing
            End If
        End Try

        Return sOutput
    End Function

    ''' <summary>
    ''' Joins the message, only the direct inner exception's message and the stack trace. For
    ''' example, "Load failed" with inner "Access denied" gives "Load failed", CRLF, " [Access
    ''' denied]", a blank line, then the trace; Nothing gives an empty string.
    ''' </summary>
    Public Shared Function ParseException(ByVal Ex As Exception) As String
        Dim msg As String
        Dim crlf As String = ControlChars.CrLf

        msg = ""

        If Ex IsNot Nothing Then
            If Ex.Message IsNot Nothing Then
                msg = Ex.Message
            End If

            If Ex.InnerException IsNot Nothing Then
                msg = msg & crlf & " [" & Ex.InnerException.Message & "]"
            End If

            If Ex.StackTrace IsNot Nothing Then
                msg = msg & crlf & crlf & Ex.StackTrace
            End If
        End If

        Return msg
    End Function

End Class
