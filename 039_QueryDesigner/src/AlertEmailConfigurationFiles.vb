' Keeps the alert e-mail settings in an XML file and three HTML template fragments in text files,
' all in the application's base directory. Construction loads the settings, or creates and writes
' defaults if the XML file is absent, then loads the templates, regenerating all three defaults if
' any one is missing. The settings password goes to disk through Crypto.EncryptString and comes
' back through Crypto.DecryptString, so callers see it unencrypted in memory. All settings file
' access goes through the shared infile_stream field: GetLockedFileHandle opens it, and Cleanup
' must release it before the next open.
Option Strict Off
Imports System.Xml.Serialization
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports BrasaZa.FileSystemServices
Imports BrasaZa.CryptographyServices


''' <summary>
''' Loads and saves the alert settings object and the header, body and footer HTML fragments, which
''' stay cached in memory after loading.
''' </summary>
Public Class AlertEmailConfigurationFiles
    ''' <summary>
    ''' Holds the password unencrypted in memory and is never left Nothing after a read, because
    ''' failed reads substitute a default instance.
    ''' </summary>
    Private m_ConfigSettings As AlertEmailConfiguration
    Private m_HeaderHTML As String
    Private m_BodyHTML As String
    Private m_FooterHTML As String

    ''' <summary>
    ''' Shared by GetLockedFileHandle, ReadConfigfile, WriteConfigFile and Cleanup, and used for
    ''' both reading and writing the settings file.
    ''' </summary>
    Private infile_stream As FileStream

    Private m_Filename As String
    ''' <summary>
    ''' Retry limit used by GetLockedFileHandle; while it stays at its default of zero, one failed
    ''' open ends the retries.
    ''' </summary>
    Private m_Filetimeout As Integer
    ''' <summary>
    ''' Always ends with a backslash after construction, so file names can be appended directly.
    ''' </summary>
    Private ThePath As String = ""


    Public Sub New()
        ThePath = AppDomain.CurrentDomain.BaseDirectory
        ' BaseDirectory may or may not end in a separator, so one is added when it is missing.
        If ThePath(ThePath.Length - 1) <> "\" Then ThePath = ThePath & "\"

        m_Filename = ThePath & "AlertEmailConfig.xml"

        ' When no settings file exists, a default instance is written at once so that later reads
        ' find a file.
        If File.Exists(m_Filename) = False Then
            m_ConfigSettings = New AlertEmailConfiguration
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If

        ' Runs whatever happened to the settings file, so the template properties are filled after
        ' construction.
        ReadHTMLTemplateCode()
    End Sub

    Public Property HeaderHTML As String
        Get
            Return m_HeaderHTML
        End Get
        Set(ByVal value As String)
            m_HeaderHTML = value
        End Set
    End Property

    Public Property BodyHTML As String
        Get
            Return m_BodyHTML
        End Get
        Set(ByVal value As String)
            m_BodyHTML = value
        End Set
    End Property

    Public Property FooterHTML As String
        Get
            Return m_FooterHTML
        End Get
        Set(ByVal value As String)
            m_FooterHTML = value
        End Set
    End Property

    ''' <summary>
    ''' Closes and releases the settings stream, ignores any error while doing so, and always clears
    ''' the field so the next open starts fresh.
    ''' </summary>
    Sub Cleanup()
        'don't consider this a critical error since we're getting rid of stuff anyway
        If Not infile_stream Is Nothing Then
            Try
                infile_stream.Close()
                Try
                    infile_stream.Dispose()
                Catch ex As Exception

                End Try
            Catch
            Finally
                infile_stream = Nothing
            End Try
        End If

    End Sub

    Public Property ConfigSettings As AlertEmailConfiguration
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal value As AlertEmailConfiguration)
            m_ConfigSettings = value
        End Set
    End Property


    ''' <summary>
    ''' Returns True only when the file opened and deserialized; on any failure the settings become
    ''' a fresh default instance and False is returned.
    ''' </summary>
    Function ReadConfigfile() As Boolean
        Dim X As XmlSerializer
        Dim theCryp As Crypto
        Dim Temppw As String = ""
        Dim AdjustedPW As String = ""
        Dim bSuccess As Boolean = True

        ' Clearing first lets the Finally block tell a successful load from a failed open, which
        ' leaves this Nothing.
        m_ConfigSettings = Nothing

        'Get rid of any lingering file handles
        Cleanup()

        Try
            ' If the handle cannot be obtained, bSuccess stays True here, but the Finally block
            ' sees Nothing settings and resets it to False.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then

                If Not infile_stream Is Nothing Then
                    X = New XmlSerializer(GetType(AlertEmailConfiguration))
                    Dim readerSettings As New XmlReaderSettings
                    ' DTD processing is prohibited and no resolver is set, so the file cannot pull
                    ' in external entities.
                    readerSettings.DtdProcessing = DtdProcessing.Prohibit
                    readerSettings.XmlResolver = Nothing
                    Using cfgReader As XmlReader = XmlReader.Create(infile_stream, readerSettings)
                        m_ConfigSettings = X.Deserialize(cfgReader)
                    End Using
                    ' The stream is closed straight after deserializing so that a later
                    ' WriteConfigFile can open the file.
                    Cleanup()
                    bSuccess = True
                Else
                    bSuccess = False
                End If
            End If
        Catch ex As Exception
            bSuccess = False
            m_ConfigSettings = New AlertEmailConfiguration
            'Problem reading the file.  Get rid of any lingering file handles
            Cleanup()
        Finally
            ' Runs for success and failure alike, so m_ConfigSettings is never Nothing when this
            ' method returns.
            If m_ConfigSettings Is Nothing Then
                m_ConfigSettings = New AlertEmailConfiguration
                bSuccess = False
                'We don't have access, or something else wrong, so get rid of an handles we have open
                Cleanup()
            Else
                'If we have a password, let's try to decode it.
                If Not m_ConfigSettings.Password Is Nothing AndAlso InStr(m_ConfigSettings.Password, "==") > 0 Then
                    ' Decrypts only when the stored password contains "==", so a password that
                    ' lacks it is used exactly as read from the file.
                    theCryp = New Crypto("ENCRYPTION_KEY_PLACEHOLDER")
                    Temppw = m_ConfigSettings.Password
                    AdjustedPW = theCryp.DecryptString(m_ConfigSettings.Password)
                    m_ConfigSettings.Password = AdjustedPW
                    theCryp = Nothing
                End If
            End If
        End Try

        Return bSuccess
    End Function


    ''' <summary>
    ''' Overwrites the settings file with the current settings and returns True only if
    ''' serialization succeeded.
    ''' </summary>
    Function WriteConfigFile() As Boolean
        Dim X As XmlSerializer
        Dim theCryp As Crypto
        Dim Temppw As String = ""
        Dim AdjustedPW As String = ""
        Dim bsuccess As Boolean = False

        Try
            ' Releases any open handle before asking for a write handle on the same file.
            Cleanup()
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then

                ' Encrypts the password on the object itself just for the write; an empty password
                ' is encrypted too, while Nothing skips the step.
                If Not m_ConfigSettings.Password Is Nothing Then
                    theCryp = New Crypto("ENCRYPTION_KEY_PLACEHOLDER")
                    Temppw = m_ConfigSettings.Password
                    AdjustedPW = theCryp.EncryptString(m_ConfigSettings.Password)
                    m_ConfigSettings.Password = AdjustedPW
                    theCryp = Nothing
                End If

                Try
                    X = New XmlSerializer(GetType(AlertEmailConfiguration))
                    ' XmlSerializer writes the public fields; the ISerializable members of the
                    ' settings class play no part in this format.
                    X.Serialize(infile_stream, m_ConfigSettings)
                    bsuccess = True
                Catch ex As Exception
                    bsuccess = False
                Finally
                    'Make certain we don't update the inmemory version of the password with its encoded value
                    m_ConfigSettings.Password = Temppw
                End Try
            Else
                bsuccess = False
            End If
        Catch ex As Exception
            bsuccess = False
        Finally
            ' Always closes the write handle, even after an exception.
            Cleanup()
        End Try
        Return bsuccess
    End Function


    ''' <summary>
    ''' Updates the cached fragments first, then overwrites each text file; an error from
    ''' DumpToTextFile propagates to the caller.
    ''' </summary>
    Sub SaveHTMLTemplateCode(ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String)
        m_HeaderHTML = HeaderHTML
        m_BodyHTML = BodyHTML
        m_FooterHTML = FooterHTML

        DumpToTextFile(ThePath & "AlertHeader.txt", HeaderHTML)
        DumpToTextFile(ThePath & "AlertBody.txt", BodyHTML)
        DumpToTextFile(ThePath & "AlertFooter.txt", FooterHTML)
    End Sub

    ''' <summary>
    ''' If any one fragment file is missing, all three defaults are rewritten, which also replaces
    ''' fragments that did exist; up to three rewrites can occur.
    ''' </summary>
    Sub ReadHTMLTemplateCode()
        If File.Exists(ThePath & "AlertHeader.txt") = False Then
            CreateDefaultHeaderFile()
            CreateDefaultBodyFile()
            CreateDefaultFooterFile()
        End If

        If File.Exists(ThePath & "AlertBody.txt") = False Then
            CreateDefaultHeaderFile()
            CreateDefaultBodyFile()
            CreateDefaultFooterFile()
        End If

        If File.Exists(ThePath & "AlertFooter.txt") = False Then
            CreateDefaultHeaderFile()
            CreateDefaultBodyFile()
            CreateDefaultFooterFile()
        End If


        ' Passing Nothing selects ISO-8859-1, which matches the encoding DumpToTextFile writes.
        m_HeaderHTML = ReadFromTextFile(ThePath & "AlertHeader.txt", Nothing)
        m_BodyHTML = ReadFromTextFile(ThePath & "AlertBody.txt", Nothing)
        m_FooterHTML = ReadFromTextFile(ThePath & "AlertFooter.txt", Nothing)
    End Sub

    ''' <summary>
    ''' Opens m_Filename into infile_stream, retrying after one-second waits; returns False and
    ''' leaves the field Nothing when every attempt fails.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        'this function attempts to open a file handle given the needed
        'mode and access.  We attempt several times becasue the file lock
        'could be due to a race condition during file creation or update.

        Dim keep_trying As Boolean = True
        Dim cur_count As Integer
        Dim success As Boolean = False
        Dim CaughtException As Exception

        cur_count = 0

        Do While keep_trying = True
            Try
                ' FileShare.ReadWrite lets other readers and writers keep the file open while this
                ' handle is held.
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                success = True
                keep_trying = False
            Catch ex As Exception
                'error - save the exception so we have it later
                CaughtException = ex
                infile_stream = Nothing
                keep_trying = True
            Finally
                If success = False Then
                    'increment the count for our number of retrys
                    cur_count = cur_count + 1
                    ' The wait happens after each failure, so a failed open always costs at least
                    ' one second.
                    Thread.Sleep(1000)
                    'see if we have reached the limit for retries
                    If cur_count > m_Filetimeout Then keep_trying = False
                Else
                    'We're good - no need to keep trying
                    keep_trying = False
                End If
            End Try
        Loop
        ' Guards the return value so that True always means a usable stream exists.
        If infile_stream Is Nothing Then success = False
        Return success
    End Function

    ''' <summary>
    ''' Writes the default header: it opens the html and body elements and a second table with a
    ''' column heading row, but does not close that table.
    ''' </summary>
    Private Sub CreateDefaultHeaderFile()
        Dim DefaultHTML As String = ""
        Dim crlf As String = ControlChars.Cr & ControlChars.Lf
        Dim tab1 As String = ControlChars.Tab
        Dim tab2 As String = ControlChars.Tab & ControlChars.Tab
        Dim tab3 As String = ControlChars.Tab & ControlChars.Tab & ControlChars.Tab
        Dim tab4 As String = ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab

        Try
            DefaultHTML = DefaultHTML & "<html>" & crlf
            DefaultHTML = DefaultHTML & "<head>" & crlf
            DefaultHTML = DefaultHTML & tab1 & "<title>ValtaTec Analytics Alerts</title>" & crlf
            DefaultHTML = DefaultHTML & "</head>" & crlf
            DefaultHTML = DefaultHTML & "<body style=""font-size: 14pt; font-family:Arial; color:#5424C1"" >" & crlf

            DefaultHTML = DefaultHTML & tab1 & "<table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 599px"">" & crlf
            DefaultHTML = DefaultHTML & tab2 & "<tr>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 600px; text-align:center; font-family:Arial; color:#5424C1; font-size:16pt"">ValtaTec Analytics</td>" & crlf
            DefaultHTML = DefaultHTML & tab2 & "</tr>" & crlf
            DefaultHTML = DefaultHTML & tab2 & "<tr>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 600px; text-align:center; font-family:Arial; color:#FF0000; font-size:14pt; height: 22px;"">Alerts</td>" & crlf
            DefaultHTML = DefaultHTML & tab2 & "</tr>" & crlf
            DefaultHTML = DefaultHTML & tab1 & "</table>" & crlf
            DefaultHTML = DefaultHTML & tab1 & "<br />" & crlf
            ' The footer closes this table, so the body rows are meant to follow it in between.
            DefaultHTML = DefaultHTML & tab1 & "<table style=""width: 600px;"" border=""1"" bordercolor=""#F0F0F0"" align=""left"" cellpadding=""5"" cellspacing=""0"">" & crlf
            DefaultHTML = DefaultHTML & tab2 & "<tr bgcolor=""#FFFFFF"" style=""font-family:Arial; font-size: 10pt; text-decoration: underline; color:#000000;"">" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 12px;""></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 77px;""><strong>Category</strong></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 51px;""><strong>Occurs</strong></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 278px;""><strong>Description</strong></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""height: 20px""><strong>Severity</strong></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 63px;""><strong>Updated</strong></td>" & crlf
            DefaultHTML = DefaultHTML & tab2 & "</tr>" & crlf

            DumpToTextFile(ThePath & "AlertHeader.txt", DefaultHTML)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes one default table row whose values are &lt;CRP&gt;NAME&lt;/CRP&gt; tokens; this class
    ''' writes those tokens but never replaces them.
    ''' </summary>
    Private Sub CreateDefaultBodyFile()
        Dim DefaultHTML As String = ""
        Dim crlf As String = ControlChars.Cr & ControlChars.Lf
        Dim tab1 As String = ControlChars.Tab
        Dim tab2 As String = ControlChars.Tab & ControlChars.Tab
        Dim tab3 As String = ControlChars.Tab & ControlChars.Tab & ControlChars.Tab
        Dim tab4 As String = ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab

        Try
            DefaultHTML = DefaultHTML & tab2 & "<tr bgcolor=""<CRP>ALTERNATEROWCOLOR</CRP>"" style=""font-family:Arial; font-size: 8pt; text-decoration:none; color:#000000;"">" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 12px;"" valign=top><a href=""<CRP>ALERTURL</CRP>"">&gt;&gt;</a></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 77px;"" valign=top><CRP>ALERTCATEGORY</CRP></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 51px;"" align=right valign=top><CRP>ALERTCOUNT</CRP></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 278px;"" valign=top><CRP>ALERTDESCRIPTION</CRP></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""font-size:14pt; color: <CRP>ALERTCOLOR</CRP>"" valign=top>" & crlf
            DefaultHTML = DefaultHTML & tab4 & "<span style=""font-size: 16pt""><CRP>ALERTICON</CRP></span></td>" & crlf
            DefaultHTML = DefaultHTML & tab3 & "<td style=""width: 63px; font-size:8pt"" valign=top><CRP>ALERTLASTUPDATED</CRP></td>" & crlf
            DefaultHTML = DefaultHTML & tab2 & "</tr>" & crlf

            DumpToTextFile(ThePath & "AlertBody.txt", DefaultHTML)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Closes the table opened by the header, then the body and html elements.
    ''' </summary>
    Private Sub CreateDefaultFooterFile()
        Dim DefaultHTML As String = ""
        Dim crlf As String = ControlChars.Cr & ControlChars.Lf
        Dim tab1 As String = ControlChars.Tab
        Dim tab2 As String = ControlChars.Tab & ControlChars.Tab

        Try
            DefaultHTML = DefaultHTML & tab2 & "</table>" & crlf
            DefaultHTML = DefaultHTML & tab1 & "</body>" & crlf
            DefaultHTML = DefaultHTML & "</html>" & crlf

            DumpToTextFile(ThePath & "AlertFooter.txt", DefaultHTML)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the whole file decoded as ISO-8859-1 unless another encoding is given; a numeric
    ''' string is taken as a code page number.
    ''' </summary>
    Private Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String) As String
        Dim oFS As FileStream = Nothing
        Dim oSR As System.IO.StreamReader = Nothing
        Dim sOutput As String = ""
        Dim oEnc As System.Text.Encoding

        'windows-1252 (defaul for windows in many cultures) can be used for ansi instead of ISO-8859-1

        If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
        If EncodingString.Trim = "" Then EncodingString = "ISO-8859-1"

        If IsNumeric(EncodingString) Then
            oEnc = System.Text.Encoding.GetEncoding(CInt(EncodingString))
        Else
            oEnc = System.Text.Encoding.GetEncoding(EncodingString)
        End If


        sOutput = ""

        ' A missing file yields this fixed text in place of an exception, and that text then
        ' becomes the template content.
        If System.IO.File.Exists(FilePath) = False Then Return "No output found"

        Try

            oFS = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            oSR = New StreamReader(oFS, oEnc)
            sOutput = oSR.ReadToEnd

        Catch ex As Exception
            Throw ex
        Finally
            If Not oSR Is Nothing Then
                oSR.Close()
                oSR = Nothing
            End If

            If Not oFS Is Nothing Then
                oFS.Close()
                oFS = Nothing
            End If
        End Try

        Return sOutput
    End Function

    ''' <summary>
    ''' Always writes as ISO-8859-1, replacing any existing file; characters outside that encoding
    ''' cannot be stored as they are.
    ''' </summary>
    Private Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
        Dim oFS As FileStream = Nothing
        Dim oSW As System.IO.StreamWriter = Nothing
        Dim RetVal As Boolean = False
        Dim EncodingString As String
        Dim oEnc As System.Text.Encoding

        EncodingString = Nothing

        Try
            ' EncodingString is set to Nothing just above, so this branch always selects
            ' ISO-8859-1.
            If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
            If EncodingString.Trim = "" Then EncodingString = "ISO-8859-1"

            If IsNumeric(EncodingString) Then
                oEnc = System.Text.Encoding.GetEncoding(CInt(EncodingString))
            Else
                oEnc = System.Text.Encoding.GetEncoding(EncodingString)
            End If

            ' FileShare.None keeps other handles off the file until the writer and stream are
            ' closed.
            oFS = New FileStream(sFile, FileMode.Create, FileAccess.Write, FileShare.None)
            oSW = New StreamWriter(oFS, oEnc)
            oSW.Write(sOutput)
            oSW.Flush()
            RetVal = True
        Catch ex As Exception
            Throw ex
        Finally
            If Not oSW Is Nothing Then
                oSW.Close()
                oSW = Nothing
            End If
            If Not oFS Is Nothing Then
                oFS.Close()
                oFS = Nothing
            End If
        End Try

        Return RetVal
    End Function

End Class


''' <summary>
''' Serializable holder for the SMTP send settings; every field defaults to an empty string except
''' the subject line.
''' </summary>
<Serializable()> _
Public Class AlertEmailConfiguration
    Implements System.Runtime.Serialization.ISerializable

    Public SMTPServer As String = ""
    Public UserName As String = ""
    Public Password As String = ""
    Public Port As String = ""
    Public SendFrom As String = ""
    Public DisplayAs As String = ""
    ''' <summary>
    ''' The subject text holds a &lt;CRP&gt;SYSTEMDATE&lt;/CRP&gt; token, in the same format as the
    ''' HTML template tokens.
    ''' </summary>
    Public SubjectLine As String = "ValtaTec Alerts <CRP>SYSTEMDATE</CRP>"

    Sub New()

    End Sub

    ''' <summary>
    ''' Reads each value in its own Try, so one missing or unreadable entry falls back to its
    ''' default without affecting the others.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            SMTPServer = CType(info.GetValue("SMTPServer", GetType(String)), String)
        Catch ex As Exception
            SMTPServer = ""
        End Try

        Try
            UserName = CType(info.GetValue("UserName", GetType(String)), String)
        Catch ex As Exception
            UserName = ""
        End Try

        Try
            Password = CType(info.GetValue("Password", GetType(String)), String)
        Catch ex As Exception
            Password = ""
        End Try

        Try
            Port = CType(info.GetValue("Port", GetType(String)), String)
        Catch ex As Exception
            Port = ""
        End Try

        Try
            SendFrom = CType(info.GetValue("SendFrom", GetType(String)), String)
        Catch ex As Exception
            SendFrom = ""
        End Try

        Try
            DisplayAs = CType(info.GetValue("DisplayAs", GetType(String)), String)
        Catch ex As Exception
            DisplayAs = ""
        End Try

        Try
            SubjectLine = CType(info.GetValue("SubjectLine", GetType(String)), String)
        Catch ex As Exception
            SubjectLine = "ValtaTec Alerts <CRP>SYSTEMDATE</CRP>"
        End Try

    End Sub

    ''' <summary>
    ''' Writes the same seven names the serialization constructor reads, so the two must be changed
    ''' together.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

        info.AddValue("SMTPServer", SMTPServer)
        info.AddValue("UserName", UserName)
        info.AddValue("Password", Password)
        info.AddValue("Port", Port)
        info.AddValue("SendFrom", SendFrom)
        info.AddValue("DisplayAs", DisplayAs)
        info.AddValue("SubjectLine", SubjectLine)
    End Sub

    ''' <summary>
    ''' Copies each field into a new instance; strings are immutable, so the copy shares no state
    ''' that could change.
    ''' </summary>
    Function Clone() As AlertEmailConfiguration
        Dim aec As AlertEmailConfiguration

        aec = New AlertEmailConfiguration
        aec.SMTPServer = SMTPServer
        aec.UserName = UserName
        aec.Password = Password
        aec.Port = Port
        aec.SendFrom = SendFrom
        aec.DisplayAs = DisplayAs
        aec.SubjectLine = SubjectLine
        Return aec

    End Function
End Class
