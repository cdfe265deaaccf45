' Runs once as a batch job that fetches alert user details from a web service and hands them to an
' email builder that sends the alert emails. The web service URL is read from a server init file,
' and each request carries an encrypted, time-stamped token from GenCert. The mail stage runs only
' when the result is a single table with the expected name. SMTP settings and HTML templates come
' from configuration files. Each stage catches its own errors and writes to a log next to the
' executable through TraceLog, so a failed stage is logged and the later stages still run.
Imports SelsaLia.LanreVex
Namespace Global.SelsaLia
Module Module1
    Public Sub Main()
        Dim sWebServiceURL As String = ""
        Dim bws As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim objDS As DataSet = Nothing
        Dim objDTAlerts As DataTable = Nothing
        Dim sPath As String = Nothing
        Dim objAEBuilder As QueryDesigner.AlertEmailBuilder = Nothing
        Dim objAEConfiFiles As QueryDesigner.AlertEmailConfigurationFiles = Nothing
        Dim EmailLog As String = ""
        Dim ex As Exception
        Dim nl As String

        ' A CR+LF pair, used to put log entries and error details on separate lines.
        nl = Chr(13).ToString & Chr(10).ToString
        sPath = System.AppDomain.CurrentDomain.BaseDirectory
        ' A backslash is appended only when it is missing, so sPath & "SelsaLia.log" is a valid
        ' path either way.
        If (sPath.Chars(sPath.Length - 1)) <> "\" Then
            sPath = sPath & "\"
        End If

        ' Deleting the previous run's log lets TraceLog's first call create a fresh file; if the
        ' delete fails, TraceLog appends to the old file instead.
        If System.IO.File.Exists(sPath & "SelsaLia.log") = True Then
            Try
                System.IO.File.Delete(sPath & "SelsaLia.log")
            Catch ex
            End Try
        End If

        ' Get CRADO Settings
        Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)
        ' The callback set just above makes HTTPS calls accept a server certificate only when
        ' ValidateCertificate reports no policy errors.
        Try
            Dim crServerInitFile = New CRServerInit.CR.CRServerInitFile

            ' If reading the settings throws, sWebServiceURL stays "" and the data stage below
            ' still runs with that empty URL, logging its own error.
            sWebServiceURL = crServerInitFile.ConfigSettings.BlueSkyEnterpriseWebServiceURL
            ' nvl turns Nothing into "" so the URL can be concatenated into the log and assigned
            ' to the proxy.
            nvl(sWebServiceURL)
            crServerInitFile.Cleanup()
            crServerInitFile = Nothing
            TraceLog("Starting:   " & Now().ToShortDateString & " " & Now().ToLongTimeString)
            TraceLog("     WebServiceURL = [" & sWebServiceURL & "]")
        Catch ex
            TraceLog("Error at GetConfigDataEx: " & nl & ex.Message)
            nvl(sWebServiceURL)
            TraceLog("     WebServiceURL = [" & sWebServiceURL & "]")
        End Try

        ' Get Data
        Try
            bws = New NorteVo.LanreVex.LanreVexWebServices
            bws.Url = sWebServiceURL
            ' 10 * 60 * 1000 = 600,000 milliseconds, a ten-minute limit on the web service call.
            bws.Timeout = 10 * (60 * 1000) ' Miliseconds
            objDS = bws.GetAlertUserDetailForEmailSummary("*", GenCert("GetAlertUserDetailForEmailSummary"))
            ' Any other shape of result, or an exception, leaves objDTAlerts as Nothing, so the
            ' mail stage only logs and exits.
            If objDS IsNot Nothing Then
                If objDS.Tables.Count = 1 Then
                    If objDS.Tables(0).TableName = "ALERTUSERDETAILFOREMAILSUMMARY" Then
                        objDTAlerts = objDS.Tables(0)
                    End If
                End If
            End If
        Catch ex
            TraceLog("     Error at GetAlertsEx: " & ex.Message)
        Finally
            If bws IsNot Nothing Then
                ' Disposing in Finally releases the proxy even when the call throws.
                bws.Dispose()
                bws = Nothing
            End If
        End Try

        Try
            If objDTAlerts IsNot Nothing Then
                objAEBuilder = New QueryDesigner.AlertEmailBuilder(objDTAlerts)
                objAEConfiFiles = New QueryDesigner.AlertEmailConfigurationFiles
                ' Both reads must come first, because ConfigSettings and the HTML properties are
                ' copied into the builder after them.
                objAEConfiFiles.ReadConfigfile()
                objAEConfiFiles.ReadHTMLTemplateCode()
                objAEBuilder.SMTPServer = objAEConfiFiles.ConfigSettings.SMTPServer
                objAEBuilder.SMTPUserName = objAEConfiFiles.ConfigSettings.UserName
                objAEBuilder.SMTPPassword = objAEConfiFiles.ConfigSettings.Password
                objAEBuilder.SMTPPort = objAEConfiFiles.ConfigSettings.Port
                objAEBuilder.SMTPSendFrom = objAEConfiFiles.ConfigSettings.SendFrom
                objAEBuilder.SMTPDisplayAs = objAEConfiFiles.ConfigSettings.DisplayAs
                objAEBuilder.SMTPSubject = objAEConfiFiles.ConfigSettings.SubjectLine
                With objAEBuilder
                    ' Passing the property ByRef writes the result back to it, so a Nothing
                    ' subject becomes "" and the Replace below does not fail.
                    nvl(.SMTPSubject)
                End With

                ' For example, a subject of "Alerts <CRP>SYSTEMDATE</CRP>" becomes "Alerts "
                ' followed by today's short date in the current culture.
                objAEBuilder.SMTPSubject = objAEBuilder.SMTPSubject.Replace("<CRP>SYSTEMDATE</CRP>", Now.ToShortDateString)

                objAEBuilder.HeaderHTML = objAEConfiFiles.HeaderHTML
                objAEBuilder.BodyHTML = objAEConfiFiles.BodyHTML
                objAEBuilder.FooterHTML = objAEConfiFiles.FooterHTML

                EmailLog = objAEBuilder.SendAlertEmails()
            Else
                TraceLog("Alert Table is Nothing... exiting")
            End If
        Catch ex
            TraceLog("Error at SendMailsEx: " & nl & ex.Message)
        Finally
            ' This runs even when sending threw, in which case EmailLog is still "".
            TraceLog("Email Log......................" & nl & EmailLog)
        End Try
        TraceLog(nl & nl & "Ending:   " & Now().ToShortDateString & " " & Now().ToLongTimeString)
    End Sub
    Private Function ValidateCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        ' The certificate is accepted only when there are no SSL policy errors.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None

    End Function

    ''' <summary>
    ''' Builds a token by trimming and upper-casing f, appending "_" and a UTC timestamp, then
    ''' encrypting the result. For example, "GetAlertUserDetailForEmailSummary" becomes
    ''' "GETALERTUSERDETAILFOREMAILSUMMARY_" followed by 14 digits and an AM/PM designator before
    ''' encryption.
    ''' </summary>
    Public Function GenCert(ByVal f As String) As String
        Dim strcrypto As String = ""
        Dim strsessionID As String = ""
        Dim objCrypto As New CryptographyServices.Crypto("YOUR_CRYPTO_KEY")

        strsessionID = ""
        strsessionID = strsessionID & f.Trim.ToUpper & "_"
        ' HH is the 24-hour clock, and tt still appends the culture's AM/PM designator.
        strsessionID = strsessionID & Format(Now.ToUniversalTime, "yyyyMMddHHmmsstt")
        strcrypto = objCrypto.EncryptString(strsessionID)

        Return strcrypto
    End Function

    Private Sub TraceLog(ByVal sOutput As String)
        Dim fsCurrent As System.IO.FileStream = Nothing
        Dim sMessage As String
        Dim swCurrent As System.IO.StreamWriter = Nothing
        Dim sPath As String
        Dim nNumberOfFiles As Integer
        ' Static, so it keeps its value across all TraceLog calls in the run.
        Static bFallbackStarted As Boolean
        Dim sFileName As String
        Dim sNewLine As String = Chr(13).ToString & Chr(10).ToString

        Try
            nNumberOfFiles = 1000
            sPath = System.AppDomain.CurrentDomain.BaseDirectory
            If (sPath.Chars(sPath.Length - 1)) <> "\" Then
                sPath = sPath & "\"
            End If
            Dim nFileCount As Integer = 0
            sFileName = sPath & "SelsaLia.log"
            ' A missing file is created, and an existing one is appended to. FileShare.ReadWrite
            ' lets other handles open the file at the same time.
            If System.IO.File.Exists(sFileName) = False Then
                Try
                    fsCurrent = New System.IO.FileStream(sFileName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                Catch ex As Exception
                    ' If the main log cannot be opened, the entry goes to a dated fallback log in
                    ' the same folder, named by day, month and year.
                    sFileName = sPath & "ValtaTecSSOlapDatasets_" & Format(Now, "ddMMyyyy") & ".log"
                    fsCurrent = Nothing
                End Try
            Else
                Try
                    fsCurrent = New System.IO.FileStream(sFileName, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                Catch ex As Exception
                    sFileName = sPath & "ValtaTecSSOlapDatasets_" & Format(Now, "ddMMyyyy") & ".log"
                    fsCurrent = Nothing
                End Try
            End If
            If fsCurrent Is Nothing Then
                Try
                    ' Only the first fallback write in a run deletes an existing file of that
                    ' name. After that the flag is True, so later calls append instead of wiping
                    ' it.
                    If Not bFallbackStarted AndAlso System.IO.File.Exists(sFileName) Then
                        System.IO.File.Delete(sFileName)
                    End If
                    bFallbackStarted = True
                Catch ex As Exception
                End Try
                If System.IO.File.Exists(sFileName) = False Then
                    Try
                        fsCurrent = New System.IO.FileStream(sFileName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        fsCurrent = New System.IO.FileStream(sFileName, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' If neither file could be opened, the entry is dropped without any error.
            If fsCurrent Is Nothing Then Exit Sub
            sMessage = ""
            swCurrent = New System.IO.StreamWriter(fsCurrent)
            ' WriteLine adds its own line break after sNewLine, so each entry is followed by a
            ' blank line.
            swCurrent.WriteLine(sMessage & sOutput & sNewLine)
            swCurrent.Flush()
            fsCurrent.Flush()

        Catch ex As Exception
        Finally
            ' Closing in Finally releases the file on every call, so the next call can reopen it.
            If swCurrent IsNot Nothing Then
                swCurrent.Close()
                swCurrent = Nothing
            End If
            If fsCurrent IsNot Nothing Then
                fsCurrent.Close()
                fsCurrent = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces Nothing with "" in place through ByRef; any other value is left as it is.
    ''' </summary>
    Private Sub nvl(ByRef s As String)
        If s Is Nothing Then
            s = ""
        End If
    End Sub
End Module
End Namespace
