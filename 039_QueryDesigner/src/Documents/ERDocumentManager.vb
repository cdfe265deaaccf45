' Loads and saves an ERDocument as XML, either as text in memory or as a file on disk. The file
' methods open a stream through GetLockedFileHandle, which retries about once a second while the
' file is held elsewhere, and store it in the shared infile_stream field. ReadERDocumentFile and
' WriteERDocumentFile wrap that stream in a reader or writer using the encoding in m_Encoding, and
' Cleanup closes it afterwards. FileImport and FileExport call these for the user interface, with
' the export path chosen in a save dialog, and report any error in a message box.
Imports System.IO
Imports System.Text

Namespace Documents
Public Class ERDocumentManager
    ''' <summary>
    ''' The single open file handle, shared by GetLockedFileHandle, the read and write methods and
    ''' Cleanup; at most one is held at a time.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_FileName As String
    ''' <summary>
    ''' Number of one-second retries GetLockedFileHandle makes before giving up.
    ''' </summary>
    Private m_FileTimeout As Integer = 30
    ''' <summary>
    ''' Either an encoding name or a numeric code page held as text; a value such as "1252" is
    ''' passed to GetEncoding as an integer.
    ''' </summary>
    Private m_Encoding As String = "ISO-8859-1"
    Private m_Document As ERDocument
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property

    Public Property Timeout() As Integer
        Get
            Return m_FileTimeout
        End Get
        Set(ByVal Value As Integer)
            m_FileTimeout = Value
        End Set
    End Property

    Public Property Document() As ERDocument
        Get
            Return m_Document
        End Get
        Set(ByVal Value As ERDocument)
            m_Document = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is not checked here; an unknown name only throws later, when a read or write
    ''' resolves it.
    ''' </summary>
    Public Property Encoding() As String
        Get
            Return m_Encoding
        End Get
        Set(ByVal Value As String)
            m_Encoding = Value
        End Set
    End Property

    'Persistance
    Public Function SerializeToText() As String
        Dim ms As MemoryStream
        Dim ser As Xml.Serialization.XmlSerializer
        Dim ReturnText As String = ""
        If m_Document Is Nothing Then
            Throw New Exception("Document is null")
        End If
        Try
            ms = New MemoryStream
            ser = New Xml.Serialization.XmlSerializer(GetType(ERDocument))
            ser.Serialize(ms, m_Document)

            ReturnText = MemoryStreamToText(ms)

        Catch e As Exception
            ms = Nothing
            Throw e
        Finally
            ser = Nothing
            ms = Nothing
        End Try
        Return ReturnText
    End Function

    ''' <summary>
    ''' Replaces m_Document with the parsed result and also returns it; on any failure m_Document
    ''' becomes Nothing and the exception is rethrown.
    ''' </summary>
    Public Function DeserializeFromText(ByVal XMLText As String) As ERDocument
        Dim Enc As System.Text.Encoding
        Dim ser As Xml.Serialization.XmlSerializer
        Try

            ' Null or blank settings are reset to the default and stored back, so later calls see
            ' the corrected value.
            If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
            If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

            ' The encoding is still resolved here, so an unknown name makes this call throw and
            ' clear the document.
            If IsNumeric(m_Encoding) Then
                Enc = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
            Else
                Enc = System.Text.Encoding.GetEncoding(m_Encoding)
            End If

            ' The text is read as characters, so it is not turned back into bytes first.
            ser = New Xml.Serialization.XmlSerializer(GetType(ERDocument))
            m_Document = CType(ser.Deserialize(New StringReader(XMLText)), ERDocument)
        Catch e As Exception
            m_Document = Nothing
            Throw e
        Finally
            ser = Nothing
        End Try
        Return m_Document
    End Function

    ''' <summary>
    ''' Copies the whole stream from the start, whatever its current position. An empty stream gives
    ''' a zero-length array and so an empty string.
    ''' </summary>
    Function MemoryStreamToText(ByVal ms As MemoryStream) As String
        Dim ReturnText As String = ""
        Dim ret() As Byte
        If ms Is Nothing Then
            Return ""
        End If
        ReDim ret(ms.Length - 1)
        ms.Position = 0
        ms.Read(ret, 0, ms.Length)
        ReturnText = System.Text.Encoding.UTF8.GetString(ret)
        Return ReturnText
    End Function

    'Files
    Public Function ReadERDocumentFile() As Boolean
        Dim Enc As System.Text.Encoding
        Dim ReturnValue As Boolean = False
        ' The old document and any handle left open are dropped first, so a failed read never
        ' leaves a stale document behind.
        m_Document = Nothing
        Cleanup()

        Try
            ' A False result from GetLockedFileHandle means the retries ran out; the method then
            ' returns False without throwing.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                If Not infile_stream Is Nothing Then
                    If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
                    If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

                    If IsNumeric(m_Encoding) Then
                        Enc = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
                    Else
                        Enc = System.Text.Encoding.GetEncoding(m_Encoding)
                    End If
                    Dim tr As New StreamReader(infile_stream, Enc)
                    Dim ser As New Xml.Serialization.XmlSerializer(GetType(ERDocument))
                    m_Document = CType(ser.Deserialize(tr), ERDocument)
                    ReturnValue = True
                Else
                    ReturnValue = False
                End If
            End If

        Catch e As Exception
            ReturnValue = False
            m_Document = Nothing
            Cleanup()
            Throw e
        Finally
            ' Runs on every path, so the file is closed whether the read worked or not; this also
            ' closes the stream under the reader.
            Cleanup()
        End Try
        Return ReturnValue
    End Function

    Public Function WriteERDocumentFile() As Boolean
        Dim Enc As System.Text.Encoding
        Dim ReturnValue As Boolean = False
        Dim RootTable As QueryDesignObjects.TableDesignObject = Nothing
        Try
            Cleanup()
            If Not m_Document Is Nothing Then
                ' Object state is synchronized into the document before serializing so the file
                ' reflects the latest edits.
                m_Document.SyncronizeObjects()
            End If
            ' FileMode.Create truncates an existing file, so the old content is lost once the
            ' handle is obtained.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"
                If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

                If IsNumeric(m_Encoding) Then
                    Enc = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
                Else
                    Enc = System.Text.Encoding.GetEncoding(m_Encoding)
                End If

                Dim tw As New StreamWriter(infile_stream, Enc)
                Dim x As New Xml.Serialization.XmlSerializer(GetType(ERDocument))
                x.Serialize(tw, m_Document)
                ' Needed because Cleanup closes the FileStream directly rather than the writer;
                ' without the flush, buffered text would never reach the file.
                tw.Flush()
                ReturnValue = True
            Else
                ReturnValue = False
            End If
        Catch e As Exception
            ReturnValue = False
            Cleanup()
            Throw e
        Finally
            Cleanup()
        End Try
        Return ReturnValue
    End Function

    'File.Open will throw an exception if a file is locked. When trying to run the XML, IIS 
    'may have a lock for a few seconds.  If we get a sharing violation that is recoverable, 
    'and we should wait a few seconds and re-try.
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        ' A missing file or folder, or denied access, is thrown at once. Any other exception from
        ' opening the file starts a retry, not only a sharing violation. Each failed attempt
        ' sleeps 1 second, and the loop stops once counter exceeds m_FileTimeout. With the default
        ' of 30 that is up to 31 attempts and about 31 seconds. Running out of time returns False
        ' instead of throwing.
        Dim TryAgain As Boolean = True
        Dim success As Boolean = False
        Dim counter As Integer = 0
        While TryAgain
            Try
                ' FileShare.ReadWrite lets other processes keep reading or writing the file while
                ' this handle is open. On success the stream stays open, and the caller must call
                ' Cleanup.
                infile_stream = New FileStream(m_FileName, fm, fa, FileShare.ReadWrite)
                success = True
                TryAgain = False
            Catch e As Exception When TypeOf e Is FileNotFoundException OrElse TypeOf e Is DirectoryNotFoundException OrElse TypeOf e Is UnauthorizedAccessException
                infile_stream = Nothing
                TryAgain = False
                Throw
            Catch e As Exception
                infile_stream = Nothing
                TryAgain = True
            Finally
                ' Also runs on the rethrow branch, but TryAgain is False there, so no sleep
                ' happens before the exception leaves.
                If Not success AndAlso TryAgain Then
                    counter += 1
                    System.Threading.Thread.Sleep(1000)
                    If counter > m_FileTimeout Then
                        TryAgain = False
                    End If
                Else
                    TryAgain = False
                End If
            End Try
        End While
        If infile_stream Is Nothing Then
            success = False
        End If
        Return success
    End Function

    ''' <summary>
    ''' Close errors are swallowed and the field is always reset, so calling this again with nothing
    ''' open does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            Try
                infile_stream.Close()
                infile_stream.Dispose()
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub
    Public Sub FileImport(ByVal XMLFileName As String)
        Try
            m_FileName = XMLFileName
            ReadERDocumentFile()

        Catch ex As Exception
            ' Errors are shown, not rethrown. A False result from ReadERDocumentFile passes
            ' silently.
            NorteVo.Globals.bsMessageBox(BrasaZa.Globals.ProcessException(ex, "FileImport"), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' If the dialog is cancelled, nothing is written and m_FileName keeps its previous value.
    ''' </summary>
    Public Sub FileExport()
        Dim msg As String
        Dim dlg As New Windows.Forms.SaveFileDialog
        Try
            dlg.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
            dlg.FilterIndex = 1
            dlg.RestoreDirectory = True

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                m_FileName = dlg.FileName
                ' A False result means the file could not be opened within the timeout; exceptions
                ' from the write are caught below instead.
                If WriteERDocumentFile() Then
                    NorteVo.Globals.bsMessageBox("Export World completed", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                Else
                    NorteVo.Globals.bsMessageBox("Export World failed: the file could not be opened", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If
            End If
        Catch ex As Exception
            msg = BrasaZa.Globals.ProcessException(ex, "FileExport")
            NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
End Class
End Namespace
