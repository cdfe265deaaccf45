' Shared helpers for the client: a retrying ping check on the web service proxy, reading and
' writing web service timeouts through MyAppConfig, a modal message box wrapper, error collection
' from a DataSet, a trace log writer, and folder and text file helpers rooted in the user's
' documents folder. The timeout getters raise values below a floor (60 seconds for plain calls,
' 180 seconds for run-query calls) and write the raised value back to the config file, so later
' reads already see it. The screen size helpers build their paths from GetMyDocumentsPath and
' store "width,height" through DumpToTextFile and ReadTextFile. ValidateMyDocumentsPath also uses
' DumpToTextFile, writing a probe file to decide whether the documents folder can be written. The
' text file helpers read and write ISO-8859-1.
Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls


Public Module Globals

    ''' <summary>
    ''' Pings the service up to LOOP_MAXIMUM (3) times and returns True on the first "[OK]" reply.
    ''' ws is ByRef, so the caller keeps whichever proxy was last built, including replacements made
    ''' after failed pings. Messages appear only when ShowErrors is True.
    ''' </summary>
    Public Function ValidateWebServiceConnection(ByRef ws As NorteVo.LanreVex.LanreVexWebServices, _
                                                 ByVal WebServiceURL As String, _
                                                 ByVal TimeoutInSeconds As Integer, _
                                                 ByVal ShowErrors As Boolean) As Boolean

        Dim iCount As Integer = 1
        Dim sResult As String = ""
        Dim bResult As Boolean = False
        Dim bError As Boolean = False
        Const LOOP_MAXIMUM As Integer = 3
        Const SLEEP_TIME_MILLISECONDS As Integer = 1000

        Try

            If ws Is Nothing Then
                ws = New NorteVo.LanreVex.LanreVexWebServices
                ws.Url = WebServiceURL
                ws.Timeout = TimeoutInSeconds * 1000
            End If

            ' The Nothing test has to run before the Trim test below, because Trim on a Nothing
            ' Url would throw.
            If ws.Url Is Nothing Then
                ws.Url = WebServiceURL
            End If
            If ws.Url.Trim = "" Then
                ws.Url = WebServiceURL
            End If

            ' Timeout is in milliseconds. A caller's timeout of 60000 or more is kept as is, for
            ' example 100000 even when TimeoutInSeconds is 30. Anything lower becomes
            ' TimeoutInSeconds * 1000, for example 90 gives 90000.
            If ws.Timeout < 60000 Then
                ws.Timeout = TimeoutInSeconds * 1000
            End If
           
            ' Any reply other than "[OK]" disposes the proxy and builds a fresh one with the same
            ' URL and timeout before the next try.
            For iCount = 1 To LOOP_MAXIMUM
                sResult = ws.PingSimple()
                If sResult Is Nothing Then sResult = ""
                If sResult = "[OK]" Then
                    bResult = True
                    Exit For
                Else
                    'Create a new connection
                    ws.Dispose()
                    ws = New NorteVo.LanreVex.LanreVexWebServices
                    ws.Url = WebServiceURL
                    ws.Timeout = TimeoutInSeconds * 1000
                End If
                ' Exit For skips this sleep on success, so only failed attempts wait one second
                ' each. Three failures cost about three seconds plus the ping time.
                System.Threading.Thread.Sleep(SLEEP_TIME_MILLISECONDS)
            Next iCount

        Catch ex As Exception
            ' An exception from PingSimple ends the retries at once. bError then suppresses the
            ' generic "ping failed" message below, so the user sees only one message.
            bError = True
            If ShowErrors Then
                Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If
        Finally
            ' Makes sure the caller gets a configured proxy back, even when building one in the
            ' Try block threw before assignment.
            If ws Is Nothing Then
                ws = New NorteVo.LanreVex.LanreVexWebServices
                ws.Url = WebServiceURL
                ws.Timeout = TimeoutInSeconds * 1000
            End If
        End Try

        If bResult = False Then
            If ShowErrors = True And bError = False Then
                Globals.bsMessageBox("Unable to ping the Web Services.  Ping test failed " & LOOP_MAXIMUM & " times.", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If
        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Reads WSTimeoutSeconds from the default settings. A value below 60, including the 0 left
    ''' when the read throws, is returned as 60 and saved back. Example: a stored 30 returns 60 and
    ''' the file then holds 60, while a stored 120 returns 120 with no write.
    ''' </summary>
    Public Function GetWebServiceTimeoutSeconds() As Integer
        Dim ReturnValue As Integer
        Dim myConfig As MyAppConfig = Nothing

        Try

            'Assume the worst case
            myConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            ReturnValue = myConfig.ConfigSettings.WSTimeoutSeconds

        Catch ex As Exception
            'OK
        Finally
            If ReturnValue < 60 Then
                ReturnValue = 60
                myConfig.ConfigSettings.WSTimeoutSeconds = ReturnValue
                myConfig.WriteConfigFile()
            End If
            ' Cleanup runs only after any write-back above, so the config object stays usable for
            ' WriteConfigFile.
            If myConfig IsNot Nothing Then
                myConfig.Cleanup()
            End If
            myConfig = Nothing
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' ReturnValue starts at 60000, so a failed read returns 60000 without writing anything. A
    ''' stored 45 gives 45000, which is raised to 60000, and 60 seconds is saved. A stored 90
    ''' returns 90000.
    ''' </summary>
    Public Function GetWebServiceTimeoutMilliSeconds() As Integer
        Dim myConfig As MyAppConfig = Nothing
        Dim ReturnValue As Integer = 60000

        Try

            'Assume the worst case
            myConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            ReturnValue = myConfig.ConfigSettings.WSTimeoutSeconds * 1000

        Catch ex As Exception
            'OK
        Finally
            If ReturnValue < 60000 Then
                ReturnValue = 60000
                myConfig.ConfigSettings.WSTimeoutSeconds = 60
                myConfig.WriteConfigFile()
            End If
            If myConfig IsNot Nothing Then
                myConfig.Cleanup()
            End If
            myConfig = Nothing
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Saves the value as given, with no range check. Errors are swallowed, so a failed save is
    ''' silent. A value below 60 is raised the next time either getter runs.
    ''' </summary>
    Public Sub SetWebServiceTimeoutSeconds(ByVal Timeout As Integer)
        Dim myConfig As MyAppConfig = Nothing

        Try

            'Assume the worst case
            myConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            myConfig.ConfigSettings.WSTimeoutSeconds = Timeout
            myConfig.WriteConfigFile()

        Catch ex As Exception
            'OK
        Finally
            If myConfig IsNot Nothing Then
                myConfig.Cleanup()
            End If
            myConfig = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The plain text is the trimmed, upper-cased input, an underscore, then the current UTC time
    ''' as 24-hour yyyyMMddHHmmss followed by the AM/PM designator. For " abc " the text is "ABC_"
    ''' plus 14 digits and "AM" or "PM". The result is that text encrypted by Crypto.EncryptString.
    ''' </summary>
    Public Function GenCert(ByVal f As String) As String
        Dim szCert As String = ""
        Dim PlainText As String = ""

        Dim Crypt As New NorteVo.CryptographyServices.Crypto("CRYPTO_PASSWORD_PLACEHOLDER")

        PlainText = ""
        PlainText &= f.Trim.ToUpper & "_"
        PlainText &= Format(Now.ToUniversalTime, "yyyyMMddHHmmsstt")

        szCert = Crypt.EncryptString(PlainText)

        Return szCert

    End Function

    ''' <summary>
    ''' Has the shape of a certificate validation callback, and accepts the server certificate only
    ''' when the SSL policy check reported no errors.
    ''' </summary>
    Public Function ValidateCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' ReturnValue starts at 360, so a failed read returns 360 and writes nothing. A stored 100 is
    ''' raised to 180 and saved, while a stored 600 returns 600.
    ''' </summary>
    Public Function GetWebServiceRunQueryTimeoutSeconds() As Integer
        Dim ReturnValue As Integer = 360
        Dim myConfig As MyAppConfig = Nothing

        Try

            'Assume the worst case
            myConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            ReturnValue = myConfig.ConfigSettings.WSRunQueryTimeoutSeconds

        Catch ex As Exception
            'OK
        Finally
            If ReturnValue < 180 Then
                ReturnValue = 180
                myConfig.ConfigSettings.WSRunQueryTimeoutSeconds = ReturnValue
                myConfig.WriteConfigFile()
            End If
            If myConfig IsNot Nothing Then
                myConfig.Cleanup()
            End If
            myConfig = Nothing
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Unlike the seconds variant, ReturnValue starts at 0 here, so a failed read returns the
    ''' 180000 floor rather than 360 seconds. A stored 200 returns 200000.
    ''' </summary>
    Public Function GetWebServiceRunQueryTimeoutMilliSeconds() As Integer
        Dim ReturnValue As Integer
        Dim myConfig As MyAppConfig = Nothing

        Try

            'Assume the worst case
            myConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            ReturnValue = myConfig.ConfigSettings.WSRunQueryTimeoutSeconds * 1000

        Catch ex As Exception
            'OK
        Finally
            If ReturnValue < 180000 Then
                ReturnValue = 180000
                myConfig.ConfigSettings.WSRunQueryTimeoutSeconds = 180
                myConfig.WriteConfigFile()
            End If
            If myConfig IsNot Nothing Then
                myConfig.Cleanup()
            End If
            myConfig = Nothing
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Saves the run-query timeout unchecked, and failures are silent. Values below 180 are raised
    ''' by the getters on their next call.
    ''' </summary>
    Public Sub SetWebServiceRunQueryTimeoutSeconds(ByVal Timeout As Integer)
        Dim myConfig As MyAppConfig = Nothing

        Try

            'Assume the worst case
            myConfig = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            myConfig.ConfigSettings.WSRunQueryTimeoutSeconds = Timeout
            myConfig.WriteConfigFile()

        Catch ex As Exception
            'OK
        Finally
            If myConfig IsNot Nothing Then
                myConfig.Cleanup()
            End If
            myConfig = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Shows a modal bsMsgBox and returns the button the user chose. If showing the box throws, the
    ''' exception is swallowed and Result keeps the default value of its enum type.
    ''' </summary>
    Public Function bsMessageBox(ByVal Message As String, _
                                    Optional ByVal Buttons As bsMsgBox.Buttons = bsMsgBox.Buttons.OkOnly, _
                                    Optional ByVal Style As bsMsgBox.MsgBoxStyle = bsMsgBox.MsgBoxStyle.Information, _
                                    Optional ByVal Header As String = "") As NorteVo.bsMsgBox.ReturnValues

        Dim Result As NorteVo.bsMsgBox.ReturnValues

        Dim myMsgBox As New bsMsgBox(Message, Buttons, Style, Header)
        Try

            myMsgBox.ShowDialog()
            ' ReturnValue is read before Dispose, so the choice is captured while the form object
            ' is still intact.
            Result = myMsgBox.ReturnValue
            myMsgBox.Dispose()

        Catch ex As Exception
            'OK
        Finally
            myMsgBox = Nothing
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Joins every non-null ERRORMESSAGE from the "ERRORS" table, each followed by CR+LF. Rows "A"
    ''' and "B" give "A" CRLF "B" CRLF. The result is an empty string when ds is Nothing or the
    ''' table is absent.
    ''' </summary>
    Public Function GetDataSetErrors(ByVal ds As DataSet) As String
        Dim szErrors As String = ""
        Dim dr As DataRow = Nothing

        If ds IsNot Nothing Then
            If ds.Tables("ERRORS") IsNot Nothing Then
                For Each dr In ds.Tables("ERRORS").Rows
                    If IsDBNull(dr("ERRORMESSAGE")) = False Then
                        szErrors = szErrors + dr("ERRORMESSAGE") + Chr(13) + Chr(10)
                    End If
                Next
            End If
        End If


        Return szErrors

    End Function

    ''' <summary>
    ''' Appends a timestamped entry to TraceName.LOG in the application's base directory. If that
    ''' file cannot be opened it falls back to TraceName0.LOG. Every error is swallowed, so tracing
    ''' never throws to the caller.
    ''' </summary>
    Public Sub TraceLog(ByVal TraceName As String, ByVal sOutput As String)

        Dim MAX_FILE_SIZE As Integer = 1000
        Dim sPrefix As String = ""
        Dim iSuffix As Integer = 0
        Dim sFullName As String = ""

        Dim sw As StreamWriter = Nothing
        Dim fs As FileStream = Nothing

        Try
            sPrefix = AppDomain.CurrentDomain.BaseDirectory
            If sPrefix.Chars(sPrefix.Length - 1) <> "\" Then sPrefix = sPrefix & "\"
            iSuffix = 0
            sFullName = sPrefix & TraceName & ".LOG"
            ' A missing file is created and an existing one is appended. FileShare.ReadWrite lets
            ' other processes keep the log open while this entry is written.
            If File.Exists(sFullName) = False Then
                Try
                    fs = New FileStream(sFullName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Catch ex As Exception
                    sFullName = sPrefix & TraceName & "0.LOG"
                    fs = Nothing
                End Try
            Else
                Try
                    fs = New FileStream(sFullName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                Catch ex As Exception
                    sFullName = sPrefix & TraceName & "0.LOG"
                    fs = Nothing
                End Try
            End If

            ' The fallback file is deleted first so that it starts fresh. If the delete fails, the
            ' entry is appended to the old file instead, and if no stream can be opened the entry
            ' is dropped.
            If fs Is Nothing Then
                Try
                    If File.Exists(sFullName) Then
                        File.Delete(sFullName)
                    End If
                Catch ex As Exception
                End Try
                If File.Exists(sFullName) = False Then
                    Try
                        fs = New FileStream(sFullName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    Catch ex As Exception
                        'OK
                    End Try
                Else
                    Try
                        fs = New FileStream(sFullName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                    Catch ex As Exception
                        'OK
                    End Try
                End If
            End If
            If fs Is Nothing Then Exit Sub

            Dim sSysTime As String = ""
            ' The parts are not zero-padded, so 9:05:03.007 is written as "9:5:3.7". The date part
            ' uses the current culture's short date format.
            sSysTime = Now.Hour.ToString & ":" & Now.Minute.ToString & ":" & Now.Second.ToString & "." & Now.Millisecond.ToString
            Dim sPrefixSuffix As String = ""
            sPrefixSuffix = "*Trace: " & Now.ToShortDateString & " " & sSysTime & " - "
            sw = New StreamWriter(fs)
            ' WriteLine's own newline plus the two vbCrLf leave two blank lines after each entry.
            sw.WriteLine(sPrefixSuffix + sOutput + vbCrLf + vbCrLf)
            sw.Flush()
            fs.Flush()

        Catch ex As Exception
            'OK
        Finally
            ' Closing the writer also closes fs. Calling Close on the stream again afterwards has
            ' no further effect.
            If sw IsNot Nothing Then
                sw.Close()
                sw = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads appName.txt from a fixed subfolder of the documents folder. Width and Height are
    ''' overwritten only when the text splits on commas into exactly two parts and each part is
    ''' numeric. "1024,768" sets 1024 and 768, while "1024,768,1" or an unreadable file leaves the
    ''' caller's values unchanged.
    ''' </summary>
    Public Sub GetFavoriteScreenSize(ByVal appName As String, ByRef Width As Integer, ByRef Height As Integer)
        Dim sFile As String = ""
        Dim szVal As String = ""
        Dim arrSize As String()
        Dim sep(0) As Char
        sep(0) = ","

        Try
            sFile = GetMyDocumentsPath()
            sFile += "ELDENIA\"
            sFile += appName + ".txt"

            If File.Exists(sFile) = False Then Exit Sub
            szVal = ReadTextFile(sFile)
            If szVal Is Nothing Then szVal = ""
            If szVal.Trim = "" Then Exit Sub

            arrSize = szVal.Split(sep)
            If arrSize IsNot Nothing Then
                If arrSize.GetUpperBound(0) = 1 Then
                    ' The numeric text is converted implicitly to Integer, so a value such as
                    ' "800.6" rounds to 801.
                    If IsNumeric(arrSize(0)) Then Width = arrSize(0)
                    If IsNumeric(arrSize(1)) Then Height = arrSize(1)
                End If
            End If

        Catch ex As Exception
            'OK
        End Try
    End Sub

    ''' <summary>
    ''' Writes "Width,Height", the exact form GetFavoriteScreenSize parses. The subfolder is not
    ''' created here, so if it is missing the write throws and the exception is swallowed.
    ''' </summary>
    Public Sub SetFavoriteScreenSize(ByVal appName As String, ByRef Width As Integer, ByRef Height As Integer)
        Dim sFile As String = ""
        Try

            sFile = GetMyDocumentsPath()
            sFile += "ELDENIA\"
            sFile += appName + ".txt"

            DumpToTextFile(sFile, Width.ToString + "," + Height.ToString)

        Catch ex As Exception
            'OK
        End Try
    End Sub


    ''' <summary>
    ''' Creates the AppName folder and its Reports and Cache subfolders under the documents folder.
    ''' It returns that AppName folder with a trailing backslash when a probe file can be written
    ''' there, and otherwise the application base directory.
    ''' </summary>
    Public Function ValidateMyDocumentsPath(ByVal AppName As String) As String
        Dim DocsPath As String = ""
        Dim BasePath As String = ""
        Dim BlueSkyPath As String = ""
        Try

            BasePath = AppDomain.CurrentDomain.BaseDirectory
            If BasePath.Chars(BasePath.Length - 1) <> "\" Then BasePath = BasePath & "\"

            ' Personal is the user's documents folder. The trailing backslash lets the
            ' concatenations below build child paths directly.
            DocsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If DocsPath.Chars(DocsPath.Length - 1) <> "\" Then DocsPath = DocsPath & "\"

            If Directory.Exists(DocsPath & AppName) = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\")
                Catch ex As Exception

                End Try
            End If

            If Directory.Exists(DocsPath & AppName) = True Then
                'The MyDocuments\BlueSky path exists
                BlueSkyPath = DocsPath & AppName & "\"
                ' DumpToTextFile rethrows on failure instead of returning False, so an unwritable
                ' folder lands in the outer Catch. That also yields BasePath, and the Reports and
                ' Cache folders are then not created.
                If DumpToTextFile(BlueSkyPath & "bs.txt", "BlueSky Analytics. Copyright, PeldeVik, Inc.") = False Then
                    BlueSkyPath = BasePath
                End If
            Else
                BlueSkyPath = BasePath
            End If

            ' Folder creation failures are ignored here, and the returned path does not depend on
            ' these subfolders.
            If Directory.Exists(DocsPath & AppName & "\Reports\") = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\Reports\")
                Catch ex As Exception

                End Try
            End If

            If Directory.Exists(DocsPath & AppName + "\Cache\") = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\Cache\")
                Catch ex As Exception

                End Try
            End If
            

        Catch ex As Exception
            BlueSkyPath = BasePath
        End Try

        Return BlueSkyPath
    End Function

    ''' <summary>
    ''' Creates AppName, Reports and Cache as needed and returns the Reports path even if its
    ''' creation failed. It returns an empty string only when finding the documents folder throws,
    ''' for example when GetFolderPath yields an empty string and Chars(-1) fails.
    ''' </summary>
    Public Function GetMyDocumentsReportPath(ByVal AppName As String) As String
        Dim DocsPath As String = ""
        Dim BlueSkyPath As String = ""
        Try

            DocsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If DocsPath.Chars(DocsPath.Length - 1) <> "\" Then DocsPath = DocsPath & "\"

            If Directory.Exists(DocsPath & AppName) = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\")
                Catch ex As Exception

                End Try
            End If

            BlueSkyPath = DocsPath & AppName + "\Reports\"

            If Directory.Exists(DocsPath & AppName + "\Reports\") = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\Reports\")
                Catch ex As Exception

                End Try
            End If

            If Directory.Exists(DocsPath & AppName + "\Cache\") = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\Cache\")
                Catch ex As Exception

                End Try
            End If
           
        Catch ex As Exception
           
        End Try

        Return BlueSkyPath
    End Function

    ''' <summary>
    ''' Creates the same three folders as the report path helper. The Cache assignment replaces the
    ''' earlier Reports value, so the result is the Cache path, or an empty string if finding the
    ''' documents folder fails.
    ''' </summary>
    Public Function GetMyDocumentsCachePath(ByVal AppName As String) As String
        Dim DocsPath As String = ""
        Dim BlueSkyPath As String = ""
        Try

            DocsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If DocsPath.Chars(DocsPath.Length - 1) <> "\" Then DocsPath = DocsPath & "\"

            If Directory.Exists(DocsPath & AppName) = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\")
                Catch ex As Exception

                End Try
            End If

            BlueSkyPath = DocsPath & AppName + "\Reports\"
            If Directory.Exists(DocsPath & AppName + "\Reports\") = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\Reports\")
                Catch ex As Exception

                End Try
            End If

            BlueSkyPath = DocsPath & AppName + "\Cache\"
            If Directory.Exists(DocsPath & AppName + "\Cache\") = False Then
                Try
                    Directory.CreateDirectory(DocsPath & AppName + "\Cache\")
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try

        Return BlueSkyPath
    End Function

    ''' <summary>
    ''' Returns the documents folder with a trailing backslash, or an empty string on failure.
    ''' Callers that append subpaths then end up with a path relative to the current directory.
    ''' </summary>
    Public Function GetMyDocumentsPath() As String
        Dim DocsPath As String = ""
        Dim BlueSkyPath As String = ""
        Try

            DocsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If DocsPath.Chars(DocsPath.Length - 1) <> "\" Then DocsPath = DocsPath & "\"
            BlueSkyPath = DocsPath

        Catch ex As Exception

        End Try

        Return BlueSkyPath
    End Function

    ''' <summary>
    ''' Replaces the whole file, since Create truncates, and FileShare.None blocks other openers
    ''' during the write. Any failure is rethrown, so whenever this returns, it returns True.
    ''' </summary>
    Public Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
        Dim encoding As System.Text.Encoding
        Dim fs As System.IO.FileStream
        Dim sw As System.IO.StreamWriter = Nothing
        Dim sResult As Boolean = False
        Dim sCharSet As String

        fs = Nothing
        sResult = False

        Try
            'Get the desired character set
            sCharSet = Nothing
            ' sCharSet is always Nothing at this point, so the encoding is ISO-8859-1, and
            ' characters outside it are written as "?". A numeric string in sCharSet would be
            ' treated as a code page number.
            If sCharSet Is Nothing Then sCharSet = "ISO-8859-1"
            If sCharSet.Trim = "" Then sCharSet = "ISO-8859-1"

            If IsNumeric(sCharSet) Then
                encoding = System.Text.Encoding.GetEncoding(CInt(sCharSet))
            Else
                encoding = System.Text.Encoding.GetEncoding(sCharSet)
            End If

            fs = New System.IO.FileStream(sFile, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            sw = New System.IO.StreamWriter(fs, encoding)
            sw.Write(sOutput)
            sw.Flush()
            sResult = True

        Catch ex As System.Exception
            Throw ex
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If

        End Try

        Return sResult

    End Function

    ''' <summary>
    ''' Returns the literal text "No output found" rather than an empty string when the file is
    ''' missing. Otherwise it reads the whole file as ISO-8859-1, allowing other readers but not
    ''' writers meanwhile, and rethrows any read error.
    ''' </summary>
    Public Function ReadTextFile(ByVal sFile As String) As String
        Dim sResult As String = ""
        Dim encoding As System.Text.Encoding
        Dim fs As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Dim sCharSet As String = Nothing
        sResult = ""

        If File.Exists(sFile) = False Then Return "No output found"
        Try
            'Get the desired character set
            If sCharSet Is Nothing Then sCharSet = "ISO-8859-1"
            If sCharSet.Trim = "" Then sCharSet = "ISO-8859-1"

            If IsNumeric(sCharSet) Then
                encoding = System.Text.Encoding.GetEncoding(CInt(sCharSet))
            Else
                encoding = System.Text.Encoding.GetEncoding(sCharSet)
            End If

            fs = New System.IO.FileStream(sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            sr = New System.IO.StreamReader(fs, encoding)
            sResult = sr.ReadToEnd
        Catch ex As System.Exception
            Throw ex
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try

        Return sResult

    End Function

End Module
