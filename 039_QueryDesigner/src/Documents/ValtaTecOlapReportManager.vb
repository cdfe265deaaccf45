' Moves one report document between memory, XML text, XML files and zip-based .dss packages. The
' document lives in m_Document. SerializeToText and DeserializeFromText convert it to and from a
' string. ReadReportDocumentFile and WriteReportDocumentFile use the path in m_FileName and the
' shared infile_stream, which GetLockedFileHandle opens and Cleanup closes, so m_FileName must be
' set before either file call. The package methods build a uniquely named folder under
' TempPackages in the application directory, zip or unzip it with SharpZipLib FastZip, and hand
' back the folder and the .rpt and .db paths found there. Callers synchronize the dataset's
' serialized members before serializing and initialize them after deserializing.
Imports System.Xml.Serialization
Imports System.IO
Imports NorteVo


Namespace Documents
    ''' <summary>
    ''' Holds one report document together with the file name, encoding name and retry limit that
    ''' the read and write methods share. An instance has no file until m_FileName is assigned,
    ''' either directly by the dialog methods or to a temp path by CreateWorkbookPackage.
    ''' </summary>
    Public Class ValtaTecOlapReportManager

        '-------------------------------------------------------------------------------
        '   PROPERTIES
        '-------------------------------------------------------------------------------
        Private m_Document As ValtaTecOlapReport
        '-------------------------------------------------------------------------------
        '   Encoding to use for deserization from string
        '-------------------------------------------------------------------------------
        Private m_Encoding As String = "ISO-8859-1"

        '-------------------------------------------------------------------------------
        '   File stream we hold open to reads from the queue file
        '-------------------------------------------------------------------------------
        Private infile_stream As FileStream

        '-------------------------------------------------------------------------------
        '   current file name
        '-------------------------------------------------------------------------------
        Private m_FileName As String

        '-------------------------------------------------------------------------------
        '   filesystem timeout
        '-------------------------------------------------------------------------------
        Private m_FileTimeout As Integer


        '-------------------------------------------------------------------------------
        '   CONSTRUCTOR
        '-------------------------------------------------------------------------------
        Public Sub New()
            ' The document starts empty, and SerializeToText throws until ReportDocument is set or
            ' a read succeeds.
            m_Document = Nothing
        End Sub

        '-------------------------------------------------------------------------------
        '   DocumentProperty
        '-------------------------------------------------------------------------------
        Public Property ReportDocument() As ValtaTecOlapReport
            Get
                Return m_Document
            End Get
            Set(ByVal value As ValtaTecOlapReport)
                m_Document = value
            End Set
        End Property


        ''' <summary>
        ''' Serialize the document object to XML
        ''' </summary>
        ''' <returns>XML documenti in a text string</returns>
        ''' <remarks>Requires a Document object hydrated with data
        ''' </remarks>
        Public Function SerializeToText() As String
            Dim _Return As String = ""
            Dim myMemoryStream As MemoryStream
            Dim mySerializer As XmlSerializer

            ' A missing document is treated as an error rather than producing an empty string.
            If m_Document Is Nothing Then
                Throw New Exception("Document is null")
            End If
            Try
                '-------------------------------------------------------------------------------
                '   Make sure the dataset document is not null
                '-------------------------------------------------------------------------------
                If m_Document.DatasetObject Is Nothing Then
                    m_Document.DatasetObject = New DatasetDocument()
                End If
                ' Brings the dataset's serialized members up to date before the serializer walks
                ' the object graph. DeserializeFromText performs the matching
                ' InitializeSerializedMembers step on the way back.
                m_Document.DatasetObject.SyncronizeSerializedMembers()

                '--------------------------------------------------------------------------------
                '   Now create the XML serialization object
                '--------------------------------------------------------------------------------
                myMemoryStream = New MemoryStream()
                mySerializer = New XmlSerializer(GetType(ValtaTecOlapReport))
                ' XmlSerializer writes UTF-8 when given a Stream, which is why MemoryStreamToText
                ' decodes with UTF8 and not with m_Encoding. The stream position is left at the
                ' end after this call.
                mySerializer.Serialize(myMemoryStream, m_Document)
                _Return = MemoryStreamToText(myMemoryStream)
            Catch ex As Exception
                myMemoryStream = Nothing
                ' Throw ex rethrows the same exception object, but its stack trace restarts at
                ' this line.
                Throw ex
            Finally
                mySerializer = Nothing
                myMemoryStream = Nothing
            End Try

            Return _Return

        End Function

        '-------------------------------------------------------------------------------
        '   Deserialize from string
        '-------------------------------------------------------------------------------
        Public Function DeserializeFromText(ByVal XMLText As String) As ValtaTecOlapReport
            Dim myEncoding As System.Text.Encoding
            Dim mySerializer As XmlSerializer

            Try
                ' Nothing and blank both fall back to ISO-8859-1, so the GetEncoding calls below
                ' never receive an empty name.
                If m_Encoding Is Nothing Then
                    m_Encoding = "ISO-8859-1"
                End If

                If m_Encoding.Trim = "" Then
                    m_Encoding = "ISO-8859-1"
                End If

                ' IsNumeric decides between a code page number and an encoding name. GetEncoding
                ' throws for an unknown one, and the Catch then clears the document and rethrows.
                If IsNumeric(m_Encoding) = True Then
                    myEncoding = System.Text.Encoding.GetEncoding(CType(m_Encoding, Int32))
                Else
                    myEncoding = System.Text.Encoding.GetEncoding(m_Encoding)
                End If

                mySerializer = New XmlSerializer(GetType(ValtaTecOlapReport))
                ' The serializer reads the string directly as characters, so the text is not
                ' decoded a second time.
                m_Document = mySerializer.Deserialize(New StringReader(XMLText))
                ' A successful parse replaces the stored document, and the dataset's serialized
                ' members are initialized, pairing with SyncronizeSerializedMembers in
                ' SerializeToText.
                If Not m_Document Is Nothing Then
                    m_Document.DatasetObject.InitializeSerializedMembers()
                End If


            Catch ex As Exception
                ' On any failure the previous document is discarded too, so the manager is left
                ' empty rather than holding a stale report.
                m_Document = Nothing
                Throw ex
            Finally
                mySerializer = Nothing
            End Try

            Return m_Document
        End Function

        '-------------------------------------------------------------------------------
        '   MemoryStreamToText turns a memory stream into a text file
        '-------------------------------------------------------------------------------
        Public Function MemoryStreamToText(ByVal ms As MemoryStream) As String
            ' Copies the whole stream regardless of its current position and decodes it as UTF-8.
            ' A Nothing stream gives an empty string.
            Dim _Return As String = ""
            Dim myBytes As Byte() 'An array to hold the bytes from the stream
            If ms Is Nothing Then Return ""

            ' ReDim takes an upper bound, so Length - 1 allocates exactly Length bytes. For an
            ' empty stream this is ReDim(-1), a zero-length array, and the result is an empty
            ' string.
            ReDim myBytes(ms.Length - 1)
            ' Rewinding is required because the serializer leaves the position at the end, and
            ' reading from there would return no bytes.
            ms.Position = 0
            ms.Read(myBytes, 0, ms.Length)

            _Return = System.Text.Encoding.UTF8.GetString(myBytes)
            Return _Return
        End Function

        '-------------------------------------------------------------------------------
        '   ReadReportDocumentFile reads the report document object from a file
        '-------------------------------------------------------------------------------
        Public Function ReadReportDocumentFile() As Boolean
            ' Returns True once a document has been deserialized from m_FileName, and False when
            ' the file could not be opened within the retry limit. Parse errors clear the document
            ' and are rethrown.
            Dim bRetVal As Boolean = False
            ' The old document is dropped and any held stream is closed before opening, so a
            ' failed read always leaves m_Document as Nothing.
            m_Document = Nothing
            Cleanup()
            Try

                ' FileMode.Open fails on a missing file. GetLockedFileHandle treats that like a
                ' locked file and keeps retrying until m_FileTimeout is used up.
                If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                    If infile_stream IsNot Nothing Then
                        Dim myEncoding As System.Text.Encoding
                        Dim myStreamReader As StreamReader
                        Dim mySerializer As XmlSerializer

                        If m_Encoding Is Nothing Then
                            m_Encoding = "ISO-8859-1"
                        End If

                        If m_Encoding.Trim = "" Then
                            m_Encoding = "ISO-8859-1"
                        End If

                        If IsNumeric(m_Encoding) = True Then
                            myEncoding = System.Text.Encoding.GetEncoding(CType(m_Encoding, Int32))
                        Else
                            myEncoding = System.Text.Encoding.GetEncoding(m_Encoding)
                        End If

                        ' Unlike DeserializeFromText, the bytes here are decoded with m_Encoding
                        ' before parsing, although a byte order mark in the file takes precedence
                        ' because this StreamReader constructor detects one. This method does not
                        ' run InitializeSerializedMembers, so FileImport does that afterwards.
                        myStreamReader = New StreamReader(infile_stream, myEncoding)
                        mySerializer = New XmlSerializer(GetType(ValtaTecOlapReport))
                        m_Document = mySerializer.Deserialize(myStreamReader)
                        bRetVal = True
                    Else
                        bRetVal = False
                    End If
                End If


            Catch ex As Exception
                bRetVal = False
                m_Document = Nothing
                Cleanup()
                Throw ex
            Finally
                ' Finally closes the stream on every path, including after the Catch has already
                ' done so, because Cleanup does nothing once the stream has been released.
                Cleanup()
            End Try
            Return bRetVal

        End Function

        '-------------------------------------------------------------------------------
        '   WriteReportDocumentFile writes the report document object to a file
        '-------------------------------------------------------------------------------
        Public Function WriteReportDocumentFile() As Boolean
            ' Serializes m_Document to m_FileName and returns False only when the file could not
            ' be opened. It does not synchronize the dataset members itself, so FileExport and
            ' CreateWorkbookPackage do that before calling it.
            Dim bRetVal As Boolean = False

            Try
                Cleanup()
                ' FileMode.Create makes a new file or truncates an existing one, so the old
                ' content is gone as soon as the handle is obtained.
                If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then

                    Dim myEncoding As System.Text.Encoding
                    Dim myStreamWriter As StreamWriter
                    Dim mySerializer As XmlSerializer

                    If m_Encoding Is Nothing Then
                        m_Encoding = "ISO-8859-1"
                    End If

                    If m_Encoding.Trim = "" Then
                        m_Encoding = "ISO-8859-1"
                    End If


                    If IsNumeric(m_Encoding) = True Then
                        myEncoding = System.Text.Encoding.GetEncoding(CType(m_Encoding, Int32))
                    Else
                        myEncoding = System.Text.Encoding.GetEncoding(m_Encoding)
                    End If

                    ' The writer encodes with m_Encoding, and the serializer records that encoding
                    ' in the XML declaration, so a read with the same m_Encoding decodes the same
                    ' way.
                    myStreamWriter = New StreamWriter(infile_stream, myEncoding)
                    mySerializer = New XmlSerializer(GetType(ValtaTecOlapReport))
                    mySerializer.Serialize(myStreamWriter, m_Document)
                    bRetVal = True
                Else
                    bRetVal = False
                End If

            Catch ex As Exception
                bRetVal = False
                Cleanup()
                Throw ex
            Finally
                ' Cleanup closes the underlying FileStream on every path, which releases the file
                ' for other processes.
                Cleanup()
            End Try


            Return bRetVal
        End Function

        '-------------------------------------------------------------------------------
        '   GetLockedFileHandle
        '-------------------------------------------------------------------------------
        Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
            ' Tries to open m_FileName into infile_stream, sleeping one second after each failure,
            ' and gives up after m_FileTimeout + 1 failed attempts. Example: with m_FileTimeout =
            ' 3, a file that never opens is tried four times and the call returns False after
            ' about four seconds; with 0 it is tried once and still waits one second.
            Dim Continuecheck As Boolean = True
            Dim iLoopCount As Integer
            Dim bRetVal As Boolean = False


            iLoopCount = 0
            While (Continuecheck = True)
                Try
                    ' FileShare.ReadWrite lets other readers and writers open the same file while
                    ' this handle is held.
                    infile_stream = New FileStream(m_FileName, fm, fa, FileShare.ReadWrite)
                    bRetVal = True
                    Continuecheck = False
                Catch ex As Exception
                    ' Every open error, whether a missing file, a bad path or a sharing violation,
                    ' is treated alike and retried.
                    infile_stream = Nothing
                    Continuecheck = True
                Finally
                    ' The Finally runs after both success and failure. Only the failure branch
                    ' counts and sleeps, so a successful open returns without delay.
                    If bRetVal = False Then
                        iLoopCount = iLoopCount + 1
                        System.Threading.Thread.Sleep(1000)
                        If iLoopCount > m_FileTimeout Then
                            Continuecheck = False
                        End If
                    Else
                        Continuecheck = False
                    End If
                End Try

            End While
            ' Ensures True is reported only together with a live stream.
            If infile_stream Is Nothing Then bRetVal = False
            Return bRetVal
        End Function

        '-------------------------------------------------------------------------------
        'FILE IMPORT (READ)
        '------------------------------------------------------------------------------- 
        Public Sub FileImport()
            ' Lets the user pick an XML report, reads it into m_Document and initializes its
            ' serialized members. Any exception along the way is shown in a message box rather
            ' than thrown to the caller.
            Dim e As EventArgs
            Dim fd As New OpenFileDialog  'Open File Dialog
            Dim targ As String = ""       'Target File
            e = Nothing
            Try

                'Set the file dialog properties
                fd.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
                fd.FilterIndex = 1
                fd.RestoreDirectory = True
                fd.CheckFileExists = True

                'Show the file dialog
                If fd.ShowDialog() = DialogResult.OK Then

                    targ = fd.FileName
                    ' m_FileName is set before the read because ReadReportDocumentFile opens that
                    ' path, and it stays set afterwards for later writes.
                    m_FileName = targ
                    ReadReportDocumentFile()
                    ' The file read does not initialize serialized members itself, so this step
                    ' completes the load the same way DeserializeFromText does.
                    m_Document.DatasetObject.InitializeSerializedMembers()

                End If
            Catch f As Exception
                NorteVo.Globals.bsMessageBox(BrasaZa.Globals.ProcessException(f, "Import Report"), , , "Error")
            End Try
        End Sub

        '-------------------------------------------------------------------------------
        ' FILE EXPORT (WRITE)
        '-------------------------------------------------------------------------------
        Public Function FileExport() As Boolean
            ' Returns True when the user cancels the dialog as well. False means the write could
            ' not open the file or an exception was reported.
            Dim sErr As String
            Dim bReturn As Boolean
            Dim fd As New SaveFileDialog  'Open File Dialog
            bReturn = True
            Try

                'Set the file dialog properties
                fd.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
                fd.FilterIndex = 1
                fd.RestoreDirectory = True

                'Show the file dialog
                If fd.ShowDialog() = DialogResult.OK Then
                    m_FileName = fd.FileName
                    ' Synchronizing before writing mirrors SerializeToText, because
                    ' WriteReportDocumentFile serializes the object exactly as it stands.
                    m_Document.DatasetObject.SyncronizeSerializedMembers()
                    If WriteReportDocumentFile() = False Then bReturn = False
                End If
            Catch f As Exception
                bReturn = False
                sErr = BrasaZa.Globals.ProcessException(f, "FileExport")
                NorteVo.Globals.bsMessageBox(sErr, , , "Error")
            End Try
            Return bReturn
        End Function


        ''' <summary>
        ''' Create a DSS Package from a given workbook, using the .DSS extension (Distributable Set of SAP Objects)
        ''' </summary>
        ''' <returns>True of success, false otherwise</returns>
        Public Function CreateWorkbookPackage(ByVal CurrentUserName As String) As Boolean

            ' Requires a cache database from an earlier run. It builds a fresh folder under
            ' TempPackages, lets the options form work with it, writes the report and a copy of
            ' the cache there, and zips the folder's files into the chosen .dss file. Returns
            ' False on a missing cache, a cancelled form or dialog, a blank name or any reported
            ' exception.
            Dim fd As New SaveFileDialog  'Open File Dialog
            Dim sErr As String
            Dim iCnt As Integer
            Dim sCacheFile As String
            Dim zentaVioDir As Boolean
            Dim sDSSFileName As String
            Dim bRetVal As Boolean

            bRetVal = True
            zentaVioDir = False
            iCnt = 0
            sDSSFileName = ""
            sCacheFile = ""
            Try

                sCacheFile = m_Document.BuildCurrentCacheDatabasePath(CurrentUserName)
                ' CACHE.DB is appended without adding a separator, so the base path returned by
                ' BuildCurrentCacheDatabasePath is expected to end in one.
                sCacheFile = sCacheFile & "CACHE.DB"
                If System.IO.File.Exists(sCacheFile) = False Then
                    NorteVo.Globals.bsMessageBox("No cached data found. Please run this Workbook first, then try again",
                                         , , "Information")
                    Return False
                End If
                Dim sTempDir As String = AppDomain.CurrentDomain.BaseDirectory
                ' Adds a trailing backslash when it is missing so that the later concatenations
                ' form valid paths.
                If sTempDir.Substring(sTempDir.Length - 1, 1) <> "\" Then sTempDir = sTempDir & "\"
                sTempDir = sTempDir & "TempPackages\"
                If Directory.Exists(sTempDir) = False Then
                    Directory.CreateDirectory(sTempDir)
                End If
                sTempDir = sTempDir & m_Document.ReportName.Trim
                If Directory.Exists(sTempDir) = False Then
                    Directory.CreateDirectory(sTempDir)
                Else
                    ' Each retry appends the counter to the previous attempt rather than to the
                    ' base name. For an existing "Sales" folder the candidates are "Sales1", then
                    ' "Sales12", then "Sales123", until one does not exist.
                    zentaVioDir = True
                    While zentaVioDir
                        iCnt = iCnt + 1
                        sTempDir = sTempDir & iCnt.ToString
                        If Directory.Exists(sTempDir) = False Then
                            zentaVioDir = False
                            Directory.CreateDirectory(sTempDir)
                        End If
                    End While
                End If
                sTempDir = sTempDir & "\"

                ' The form is given the temp folder, and anything placed in that folder before
                ' zipping ends up in the package.
                Dim cfg As New DSSConfigOptionsForm(sTempDir)
                cfg.ShowDialog()
                ' Status False means the options were cancelled, and no package is written.
                If cfg.Status = True Then

                    'Set the file dialog properties
                    fd.Filter = "DSS Files (*.dss)|*.dss|All files (*.*)|*.*"
                    fd.FilterIndex = 1
                    fd.RestoreDirectory = True
                    fd.CheckFileExists = False
                    fd.OverwritePrompt = True
                    'Show the file dialog
                    If fd.ShowDialog() <> DialogResult.OK Then Return False

                    ' Reached only when the save dialog returned OK. On cancel, the line above
                    ' leaves the function returning False.
                    sDSSFileName = fd.FileName
                    ' A blank name is rejected before anything is written into the temp folder.
                    If sDSSFileName Is Nothing Then sDSSFileName = ""
                    If sDSSFileName.Trim = "" Then
                        NorteVo.Globals.bsMessageBox("Please enter a .DSS file name",
                                              , bsMsgBox.MsgBoxStyle.Critical, "Validation")
                        Return False
                    End If

                    ' m_FileName now points into the temp folder, so a later
                    ' WriteReportDocumentFile on this instance targets the package copy and not
                    ' the user's original file.
                    m_FileName = sTempDir & m_Document.ReportName.Trim & ".rpt"

                    'Write the report to the temp area, to be archived
                    m_Document.DatasetObject.SyncronizeSerializedMembers()
                    WriteReportDocumentFile()

                    ' File.Copy without overwrite throws if CACHE.DB already exists, which the
                    ' newly created, uniquely named folder prevents.
                    System.IO.File.Copy(sCacheFile, sTempDir & "CACHE.DB")

                    Dim filestozip As New FileInfo(sDSSFileName)
                    Dim zipper As New ICSharpCode.SharpZipLib.Zip.FastZip
                    zipper.RestoreDateTimeOnExtract = True
                    zipper.CreateEmptyDirectories = False
                    ' With recurse False and an empty filter, FastZip.CreateZip packs only the
                    ' files directly inside sTempDir into sDSSFileName. The temp folder itself is
                    ' left on disk.
                    zipper.CreateZip(sDSSFileName, _
                                     sTempDir, _
                                     False, "")
                    zipper = Nothing
                Else
                    bRetVal = False
                End If
            Catch f As Exception
                bRetVal = False
                sErr = BrasaZa.Globals.ProcessException(f, "CreateWorkbookPackage")
                NorteVo.Globals.bsMessageBox(sErr, , , "Error")
            End Try
            Return bRetVal
        End Function

        ''' <summary>
        ''' Open a package, given by a .dss file--this function
        '''   asks the user for the package
        ''' </summary>
        ''' <returns>Temp directory path where files are unzipped</returns>
        ''' <remarks>If rptXMLFile is "CLOSE", then the dss wasn't opened.</remarks>
        Public Function OpenWorkbookPackage(ByRef rptXMLFile As String, _
                                            ByRef CacheDBFile As String, _
                                            ByRef cfg As DSSConfiguration) As String

            ' Prompts for a .dss file, extracts it into a new folder under TempPackages and
            ' returns that folder with a trailing backslash. The report and cache paths come back
            ' through the ByRef arguments. rptXMLFile becomes "CLOSE" when the dialog is cancelled
            ' or a required password is not accepted, and on cancel the returned path is empty.
            Dim fd As New OpenFileDialog  'Open File Dialog
            Dim sDSSFileName As String
            Dim fiDSSFileName As FileInfo
            Dim sDSSFileBaseName As String
            Dim sDSSFileExt As String = ""
            Dim sTempDir As String
            Dim sErr As String
            Dim zentaVioDir As Boolean = False
            Dim iCnt As Integer = 0
            Dim sCacheFile As String = ""
            Dim sRptFile As String = ""
            Dim sCheckSum As String = ""

            sDSSFileName = ""
            Dim e As EventArgs = Nothing
            sTempDir = ""

            Try
                'Set the file dialog properties
                fd.Filter = "DSS Files (*.dss)|*.dss|All files (*.*)|*.*"
                fd.FilterIndex = 1
                fd.RestoreDirectory = True
                fd.CheckFileExists = True

                'Show the file dialog
                If fd.ShowDialog() = DialogResult.OK Then

                    sDSSFileName = fd.FileName
                    fiDSSFileName = New FileInfo(sDSSFileName)
                    sDSSFileBaseName = fiDSSFileName.Name
                    sDSSFileExt = fiDSSFileName.Extension
                    If sDSSFileExt Is Nothing Then sDSSFileExt = ""
                    If sDSSFileExt.Trim <> "" Then
                        ' Replace removes every occurrence of the extension text, so "sales.dss"
                        ' becomes "sales", and the temp folder is named after this base name.
                        sDSSFileBaseName = sDSSFileBaseName.Replace(sDSSFileExt, "")
                    End If
                    sTempDir = AppDomain.CurrentDomain.BaseDirectory
                    If sTempDir.Substring(sTempDir.Length - 1, 1) <> "\" Then sTempDir = sTempDir & "\"
                    sTempDir = sTempDir & "TempPackages\"

                    If Directory.Exists(sTempDir) = False Then
                        Directory.CreateDirectory(sTempDir)
                    End If
                    sTempDir = sTempDir & sDSSFileBaseName
                    If Directory.Exists(sTempDir) = False Then
                        Directory.CreateDirectory(sTempDir)
                    Else
                        ' Uses the same cumulative suffix scheme as CreateWorkbookPackage to avoid
                        ' reusing a folder left by an earlier extraction.
                        zentaVioDir = True
                        While zentaVioDir
                            iCnt = iCnt + 1
                            sTempDir = sTempDir & iCnt.ToString
                            If Directory.Exists(sTempDir) = False Then
                                zentaVioDir = False
                                Directory.CreateDirectory(sTempDir)
                            End If
                        End While
                    End If
                    sTempDir = sTempDir & "\"
                    'Load the file into the dir
                    Dim unzipper As New ICSharpCode.SharpZipLib.Zip.FastZip
                    unzipper.RestoreDateTimeOnExtract = True
                    unzipper.CreateEmptyDirectories = False
                    ' An empty filter makes ExtractZip unpack every entry of the package into the
                    ' new folder.
                    unzipper.ExtractZip(sDSSFileName, sTempDir, "")
                    unzipper = Nothing

                    Dim di As New IO.DirectoryInfo(sTempDir)
                    Dim aryFis() As IO.FileInfo = Nothing

                    ' GetUpperBound(0) = 0 means exactly one match. With no .rpt file or with
                    ' several, sRptFile stays empty. The same applies to the .db search below, so
                    ' a package holding two databases returns no cache path.
                    aryFis = di.GetFiles("*.rpt")
                    If (aryFis Is Nothing) = False AndAlso _
                        aryFis.GetUpperBound(0) = 0 AndAlso _
                        (aryFis(0) Is Nothing) = False Then
                        sRptFile = aryFis(0).FullName
                    End If

                    aryFis = di.GetFiles("*.db")
                    If (aryFis Is Nothing) = False AndAlso _
                        aryFis.GetUpperBound(0) = 0 AndAlso _
                        (aryFis(0) Is Nothing) = False Then
                        sCacheFile = aryFis(0).FullName
                    End If

                    'set return value
                    rptXMLFile = sRptFile
                    CacheDBFile = sCacheFile

                    'Now check secure file if any
                    Dim cfgFx As DSSConfigurationFunctions
                    cfgFx = New DSSConfigurationFunctions(sTempDir)
                    cfgFx.ReadConfigfile()
                    ' A non-empty CheckSum in the package configuration triggers the password
                    ' dialog, and a Nothing checksum counts as empty.
                    sCheckSum = cfgFx.ConfigSettings.CheckSum
                    cfg = cfgFx.ConfigSettings
                    If sCheckSum Is Nothing Then sCheckSum = ""
                    Dim gpwd As DSSGetPassword
                    If sCheckSum.Trim <> "" Then
                        gpwd = New DSSGetPassword(sTempDir)
                        gpwd.ShowDialog()
                        ' A rejected or cancelled password changes only rptXMLFile. The extracted
                        ' files remain in the temp folder.
                        If gpwd.Status <> True Then
                            rptXMLFile = "CLOSE"
                        End If
                    End If
                    gpwd = Nothing

                    ' The configuration helper is cleaned up only when no exception occurred
                    ' before this point. The Catch below only reports the error.
                    If cfgFx Is Nothing = False Then
                        cfgFx.Cleanup()
                        cfgFx = Nothing
                    End If
                Else
                    rptXMLFile = "CLOSE"
                End If

            Catch f As Exception
                ' Errors are shown, not thrown. The caller gets whatever temp path had been built
                ' so far and the ByRef values as they were last set.
                sErr = BrasaZa.Globals.ProcessException(f, "Open Workbook Package")
                NorteVo.Globals.bsMessageBox(sErr, , , "Error")
            End Try
            Return sTempDir
        End Function

        ''' <summary>
        ''' Open a package, given by a .dss file
        ''' </summary>
        ''' <returns>Temp directory path where files are unzipped, or 
        '''     empty string if any error occurs before it is built</returns>
        ''' <remarks>Can prompt user for a secure password; if rptXMLFile is "CLOSE",
        ''' just close the app</remarks>
        Public Function OpenWorkbookPackage(ByVal DSSFileName As String, _
                                            ByRef rptXMLFile As String, _
                                            ByRef CacheDBFile As String, _
                                            ByRef cfg As DSSConfiguration, _
                                            ByVal RequestPassword As Boolean) As String

            ' Performs the same extraction as the dialog-driven overload, but for a given path,
            ' and prompts for a password only when RequestPassword is True. Here a "CLOSE" in
            ' rptXMLFile can come only from a password that was not accepted.
            Dim fd As New OpenFileDialog  'Open File Dialog
            Dim fiDSSFileName As FileInfo
            Dim sDSSFileBaseName As String
            Dim sDSSFileExt As String = ""
            Dim sTempDir As String
            Dim zentaVioDir As Boolean = False
            Dim iCnt As Integer = 0
            Dim sCacheFile As String = ""
            Dim sRptFile As String = ""
            Dim sCheckSum As String = ""

            Dim e As EventArgs = Nothing
            sTempDir = ""

            Try
                ' FileInfo only parses the path, and the package file is first opened by
                ' ExtractZip.
                fiDSSFileName = New FileInfo(DSSFileName)
                sDSSFileBaseName = fiDSSFileName.Name
                sDSSFileExt = fiDSSFileName.Extension
                If sDSSFileExt Is Nothing Then sDSSFileExt = ""
                If sDSSFileExt.Trim <> "" Then
                    sDSSFileBaseName = sDSSFileBaseName.Replace(sDSSFileExt, "")
                End If
                sTempDir = AppDomain.CurrentDomain.BaseDirectory
                If sTempDir.Substring(sTempDir.Length - 1, 1) <> "\" Then sTempDir = sTempDir & "\"
                sTempDir = sTempDir & "TempPackages\"

                If Directory.Exists(sTempDir) = False Then
                    Directory.CreateDirectory(sTempDir)
                End If
                sTempDir = sTempDir & sDSSFileBaseName
                If Directory.Exists(sTempDir) = False Then
                    Directory.CreateDirectory(sTempDir)
                Else
                    zentaVioDir = True
                    While zentaVioDir
                        iCnt = iCnt + 1
                        sTempDir = sTempDir & iCnt.ToString
                        If Directory.Exists(sTempDir) = False Then
                            zentaVioDir = False
                            Directory.CreateDirectory(sTempDir)
                        End If
                    End While
                End If
                sTempDir = sTempDir & "\"
                'Load the file into the dir
                Dim unzipper As New ICSharpCode.SharpZipLib.Zip.FastZip
                unzipper.RestoreDateTimeOnExtract = True
                unzipper.CreateEmptyDirectories = False
                unzipper.ExtractZip(DSSFileName, sTempDir, "")
                unzipper = Nothing

                Dim di As New IO.DirectoryInfo(sTempDir)
                Dim aryFis() As IO.FileInfo = Nothing

                aryFis = di.GetFiles("*.rpt")
                If (aryFis Is Nothing) = False AndAlso _
                    aryFis.GetUpperBound(0) = 0 AndAlso _
                    (aryFis(0) Is Nothing) = False Then
                    sRptFile = aryFis(0).FullName
                End If

                aryFis = di.GetFiles("*.db")
                If (aryFis Is Nothing) = False AndAlso _
                    aryFis.GetUpperBound(0) = 0 AndAlso _
                    (aryFis(0) Is Nothing) = False Then
                    sCacheFile = aryFis(0).FullName
                End If

                'set return value
                rptXMLFile = sRptFile
                CacheDBFile = sCacheFile


                'Now check secure file if any
                Dim cfgFx As DSSConfigurationFunctions
                cfgFx = New DSSConfigurationFunctions(sTempDir)

                cfgFx.ReadConfigfile()
                cfg = cfgFx.ConfigSettings
                sCheckSum = cfgFx.ConfigSettings.CheckSum
                If sCheckSum Is Nothing Then sCheckSum = ""
                Dim gpwd As DSSGetPassword
                ' With RequestPassword False the checksum is read but no prompt is shown, so a
                ' package with a checksum opens without a password.
                If RequestPassword = True AndAlso _
                    sCheckSum.Trim <> "" Then
                    gpwd = New DSSGetPassword(sTempDir)
                    gpwd.ShowDialog()
                    If gpwd.Status <> True Then
                        rptXMLFile = "CLOSE"
                    End If
                End If
                gpwd = Nothing

                If cfgFx Is Nothing = False Then
                    cfgFx.Cleanup()
                    cfgFx = Nothing
                End If


            Catch f As Exception

                NorteVo.Globals.bsMessageBox(BrasaZa.Globals.ProcessException(f, "Open Workbook Package"), , , "Error")
            End Try
            Return sTempDir
        End Function


        ''' <summary>
        ''' Reads a whole text file using the given encoding name or code page, defaulting to
        ''' ISO-8859-1. A missing file returns the literal text "No output found" rather than
        ''' throwing.
        ''' </summary>
        Public Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String) As String
            Dim myFileStream As FileStream = Nothing
            Dim myStreamReader As StreamReader = Nothing
            Dim _Return As String = ""
            Dim myEncoding As System.Text.Encoding

            'Resolve the encoding to read the file with
            If EncodingString Is Nothing Then
                EncodingString = "ISO-8859-1"
            End If
            If EncodingString.Trim = String.Empty Then
                EncodingString = "ISO-8859-1"
            End If
            ' The encoding is resolved before the existence check, so an unknown encoding name
            ' throws even when the file is missing.
            If IsNumeric(EncodingString) = True Then
                myEncoding = System.Text.Encoding.GetEncoding(CInt(EncodingString))
            Else
                myEncoding = System.Text.Encoding.GetEncoding(EncodingString)
            End If

            _Return = String.Empty
            If System.IO.File.Exists(FilePath) = False Then
                Return "No output found"
            End If

            Try
                ' FileShare.Read allows other readers, but the open fails while another process
                ' holds the file open for writing.
                myFileStream = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                myStreamReader = New StreamReader(myFileStream, myEncoding)
                _Return = myStreamReader.ReadToEnd

            Catch ex As Exception

                Throw ex
            Finally
                ' The reader is closed before the stream, and both are released on success and on
                ' error.
                If myStreamReader Is Nothing = False Then
                    myStreamReader.Close()
                    myStreamReader = Nothing
                End If
                If myFileStream Is Nothing = False Then
                    myFileStream.Close()
                    myFileStream = Nothing
                End If
            End Try
            Return _Return
        End Function

        '-------------------------------------------------------------------------------
        ' CLEANUP
        '-------------------------------------------------------------------------------
        Public Sub Cleanup()
            ' Releases the shared stream and clears the field. Errors from Close and Dispose are
            ' swallowed so it can be called from Catch and Finally blocks without raising a new
            ' exception, and calling it with no stream held does nothing.
            If infile_stream Is Nothing = False Then
                Try
                    infile_stream.Close()
                    infile_stream.Dispose()
                Catch
                Finally
                    infile_stream = Nothing
                End Try
            End If
        End Sub
    End Class
End Namespace
